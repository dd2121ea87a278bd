' Stand-in for a SQL Server Reporting Services 2005 report server: the console host. It hosts
' ASP.NET in-process over a site folder it writes at start (the two .asmx endpoints and bin/ with
' the service library), listens with an HttpListener on the prefix given as the first argument
' (http://127.0.0.1:8080/ by default) and serves /ReportServer/ReportService2005.asmx,
' /ReportServer/ReportExecution2005.asmx and URL access (/ReportServer?/path&rs:Format=F).
' Any other path gets 404.
Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Web.Hosting

Namespace ReportServerStandIn

    Public Class ReportServerHost
        Implements IDisposable

        Private Shared ReadOnly Endpoints As String() = {"/ReportServer/ReportService2005.asmx", "/ReportServer/ReportExecution2005.asmx"}

        Private _Prefix As String
        Private _Site As String
        Private _Listener As HttpListener
        Private _App As AspNetApplication

        ''' <summary>
        ''' The listening prefix, e.g. http://127.0.0.1:8080/; the server's URL is that plus
        ''' "ReportServer".
        ''' </summary>
        Public ReadOnly Property Prefix() As String
            Get
                Return _Prefix
            End Get
        End Property

        Public Shared Sub Main(ByVal args As String())
            Dim prefix As String = If(args.Length > 0, args(0), "http://127.0.0.1:8080/")
            Start(prefix)
            Console.WriteLine("Listening on " & prefix)
            Thread.Sleep(Timeout.Infinite)
        End Sub

        ''' <summary>
        ''' Starts a server with an empty catalog of its own on the prefix; Stop or Dispose ends it.
        ''' </summary>
        Public Shared Function Start(ByVal prefix As String) As ReportServerHost
            Dim h As New ReportServerHost
            h._Prefix = prefix
            h._Site = Path.Combine(Path.GetTempPath(), "ReportServerStandIn-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Path.Combine(h._Site, "bin"))
            File.WriteAllText(Path.Combine(h._Site, "ReportService2005.asmx"), "<%@ WebService Class=""ReportServerStandIn.ReportingService2005"" %>")
            File.WriteAllText(Path.Combine(h._Site, "ReportExecution2005.asmx"), "<%@ WebService Class=""ReportServerStandIn.ReportExecutionService"" %>")
            ' Faults carry the message alone, without the server's stack trace.
            File.WriteAllText(Path.Combine(h._Site, "web.config"), "<configuration><system.web><customErrors mode=""On"" /></system.web></configuration>")
            ' ASP.NET finds the service classes in a .dll in bin/; the new application domain
            ' loads this assembly from there too.
            For Each a As Reflection.Assembly In {GetType(ReportingService2005).Assembly, GetType(ReportServerHost).Assembly}
                File.Copy(a.Location, Path.Combine(h._Site, "bin", Path.GetFileName(a.Location)))
            Next
            h._App = CType(ApplicationHost.CreateApplicationHost(GetType(AspNetApplication), "/ReportServer", h._Site), AspNetApplication)
            h._Listener = New HttpListener
            h._Listener.Prefixes.Add(prefix)
            h._Listener.Start()
            Dim t As New Thread(AddressOf h.Listen)
            t.IsBackground = True
            t.Start()
            Return h
        End Function

        Public Sub [Stop]()
            _Listener.Close()
            _App.Unload()
            Try
                Directory.Delete(_Site, True)
            Catch ex As IOException
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            [Stop]()
        End Sub

        Private Sub Listen()
            Do
                Dim ctx As HttpListenerContext
                Try
                    ctx = _Listener.GetContext()
                Catch ex As Exception
                    ' The listener was closed.
                    Exit Do
                End Try
                ThreadPool.QueueUserWorkItem(AddressOf Answer, ctx)
            Loop
        End Sub

        Private Sub Answer(ByVal state As Object)
            Dim ctx As HttpListenerContext = CType(state, HttpListenerContext)
            Dim res As HttpListenerResponse = ctx.Response
            Try
                Dim raw As String = ctx.Request.RawUrl
                Dim q As Integer = raw.IndexOf("?"c)
                Dim path As String = If(q < 0, raw, raw.Substring(0, q))
                Dim query As String = If(q < 0, "", raw.Substring(q + 1))
                Dim endpoint As String = Endpoints.FirstOrDefault(Function(x) String.Equals(x, path, StringComparison.OrdinalIgnoreCase))
                Dim reply As AspNetReply
                If endpoint IsNot Nothing Then
                    reply = _App.Process(ToRequest(ctx.Request, endpoint, query))
                ElseIf (String.Equals(path, "/ReportServer", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(path, "/ReportServer/", StringComparison.OrdinalIgnoreCase)) AndAlso query <> "" Then
                    reply = _App.UrlAccess(query)
                Else
                    reply = New AspNetReply
                    reply.Status = 404
                    reply.HeaderNames = {"Content-Type"}
                    reply.HeaderValues = {"text/plain"}
                    reply.Body = System.Text.Encoding.ASCII.GetBytes("Not found")
                End If
                res.StatusCode = reply.Status
                For i As Integer = 0 To reply.HeaderNames.Length - 1
                    Select Case reply.HeaderNames(i).ToLowerInvariant()
                        Case "content-type"
                            res.ContentType = reply.HeaderValues(i)
                        Case "content-length", "transfer-encoding", "connection", "keep-alive", "server", "date"
                        Case Else
                            res.AddHeader(reply.HeaderNames(i), reply.HeaderValues(i))
                    End Select
                Next
                res.ContentLength64 = reply.Body.Length
                res.OutputStream.Write(reply.Body, 0, reply.Body.Length)
                res.Close()
            Catch ex As Exception
                ' Also when the client has gone; an exception left on a pool thread would end the process.
                Console.Error.WriteLine(ex.ToString())
                res.Abort()
            End Try
        End Sub

        Private Shared Function ToRequest(ByVal req As HttpListenerRequest, ByVal path As String, ByVal query As String) As AspNetRequest
            Dim r As New AspNetRequest
            r.Verb = req.HttpMethod
            r.Path = path
            r.Query = query
            r.HeaderNames = req.Headers.AllKeys
            r.HeaderValues = r.HeaderNames.Select(Function(n) req.Headers(n)).ToArray()
            Dim body As New MemoryStream
            req.InputStream.CopyTo(body)
            r.Body = body.ToArray()
            r.RemoteAddress = req.RemoteEndPoint.Address.ToString()
            r.RemotePort = req.RemoteEndPoint.Port
            r.LocalAddress = req.LocalEndPoint.Address.ToString()
            r.LocalPort = req.LocalEndPoint.Port
            r.ServerName = req.Url.Host
            Return r
        End Function

    End Class

End Namespace
