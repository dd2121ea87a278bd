' Stand-in for a SQL Server Reporting Services 2005 report server: the part of the host that
' lives in the ASP.NET application domain. It runs each request that the listener hands over
' through ASP.NET with a worker request that passes verb, path, query, headers and body through,
' and gives back status, headers and body.
Imports System.IO
Imports System.Threading
Imports System.Web
Imports System.Web.Hosting

Namespace ReportServerStandIn

    <Serializable()>
    Public Class AspNetRequest
        Public Verb As String
        Public Path As String
        Public Query As String
        Public HeaderNames As String()
        Public HeaderValues As String()
        Public Body As Byte()
        Public RemoteAddress As String
        Public RemotePort As Integer
        Public LocalAddress As String
        Public LocalPort As Integer
        Public ServerName As String
    End Class

    <Serializable()>
    Public Class AspNetReply
        Public Status As Integer = 200
        Public HeaderNames As String()
        Public HeaderValues As String()
        Public Body As Byte()
    End Class

    Public Class AspNetApplication
        Inherits MarshalByRefObject

        ''' <summary>
        ''' Lives as long as the host, however long it is idle.
        ''' </summary>
        Public Overrides Function InitializeLifetimeService() As Object
            Return Nothing
        End Function

        Public Function Process(ByVal request As AspNetRequest) As AspNetReply
            Dim wr As New ListenerWorkerRequest(request)
            HttpRuntime.ProcessRequest(wr)
            wr.Finished.WaitOne()
            Dim reply As New AspNetReply
            reply.Status = wr.Status
            reply.HeaderNames = wr.Headers.Select(Function(h) h(0)).ToArray()
            reply.HeaderValues = wr.Headers.Select(Function(h) h(1)).ToArray()
            reply.Body = wr.Output.ToArray()
            Return reply
        End Function

        Public Function UrlAccess(ByVal query As String) As AspNetReply
            Dim reply As New AspNetReply
            Dim mimeType As String = Nothing
            reply.Body = Renderer.UrlAccess(query, reply.Status, mimeType)
            reply.HeaderNames = {"Content-Type"}
            reply.HeaderValues = {mimeType}
            Return reply
        End Function

        Public Sub Unload()
            HttpRuntime.UnloadAppDomain()
        End Sub

    End Class

    Friend Class ListenerWorkerRequest
        Inherits SimpleWorkerRequest

        Private ReadOnly _Request As AspNetRequest
        Public ReadOnly Finished As New ManualResetEvent(False)
        Public Status As Integer = 200
        Public ReadOnly Headers As New List(Of String())
        Public ReadOnly Output As New MemoryStream

        Public Sub New(ByVal request As AspNetRequest)
            MyBase.New(request.Path.Substring(request.Path.LastIndexOf("/"c) + 1), request.Query, TextWriter.Null)
            _Request = request
        End Sub

        Private Function Header(ByVal name As String) As String
            Dim i As Integer = Array.FindIndex(_Request.HeaderNames, Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
            Return If(i < 0, Nothing, _Request.HeaderValues(i))
        End Function

        Public Overrides Function GetHttpVerbName() As String
            Return _Request.Verb
        End Function

        Public Overrides Function GetHttpVersion() As String
            ' The version is fixed at HTTP/1.1 whatever the client sent, whereas IIS passes on the
            ' request's own version.
            Return "HTTP/1.1"
        End Function

        Public Overrides Function GetUriPath() As String
            Return _Request.Path
        End Function

        Public Overrides Function GetFilePath() As String
            Return _Request.Path
        End Function

        Public Overrides Function GetPathInfo() As String
            Return ""
        End Function

        Public Overrides Function GetQueryString() As String
            Return _Request.Query
        End Function

        Public Overrides Function GetRawUrl() As String
            Return _Request.Path & If(_Request.Query = "", "", "?" & _Request.Query)
        End Function

        Public Overrides Function GetRemoteAddress() As String
            Return _Request.RemoteAddress
        End Function

        Public Overrides Function GetRemotePort() As Integer
            Return _Request.RemotePort
        End Function

        Public Overrides Function GetLocalAddress() As String
            Return _Request.LocalAddress
        End Function

        Public Overrides Function GetLocalPort() As Integer
            Return _Request.LocalPort
        End Function

        Public Overrides Function GetServerName() As String
            Return _Request.ServerName
        End Function

        Public Overrides Function GetKnownRequestHeader(ByVal index As Integer) As String
            Return Header(GetKnownRequestHeaderName(index))
        End Function

        Public Overrides Function GetUnknownRequestHeader(ByVal name As String) As String
            Return Header(name)
        End Function

        Public Overrides Function GetUnknownRequestHeaders() As String()()
            Return Enumerable.Range(0, _Request.HeaderNames.Length) _
                .Where(Function(i) GetKnownRequestHeaderIndex(_Request.HeaderNames(i)) < 0) _
                .Select(Function(i) New String() {_Request.HeaderNames(i), _Request.HeaderValues(i)}).ToArray()
        End Function

        Public Overrides Function GetPreloadedEntityBody() As Byte()
            Return _Request.Body
        End Function

        Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
            Return True
        End Function

        Public Overrides Function GetTotalEntityBodyLength() As Integer
            Return _Request.Body.Length
        End Function

        Public Overrides Function ReadEntityBody(ByVal buffer As Byte(), ByVal size As Integer) As Integer
            ' This reads nothing, because the whole body is preloaded and
            ' IsEntireEntityBodyIsPreloaded returns True.
            Return 0
        End Function

        Public Overrides Sub SendStatus(ByVal statusCode As Integer, ByVal statusDescription As String)
            Status = statusCode
        End Sub

        Public Overrides Sub SendKnownResponseHeader(ByVal index As Integer, ByVal value As String)
            Headers.Add(New String() {GetKnownResponseHeaderName(index), value})
        End Sub

        Public Overrides Sub SendUnknownResponseHeader(ByVal name As String, ByVal value As String)
            Headers.Add(New String() {name, value})
        End Sub

        Public Overrides Sub SendResponseFromMemory(ByVal data As Byte(), ByVal length As Integer)
            Output.Write(data, 0, length)
        End Sub

        ''' <summary>
        ''' This sends nothing. Output collects in Output and reaches the client only after
        ''' EndOfRequest, so a flushed response is never streamed as IIS would stream it.
        ''' </summary>
        Public Overrides Sub FlushResponse(ByVal finalFlush As Boolean)
        End Sub

        Public Overrides Sub EndOfRequest()
            Finished.Set()
        End Sub

        ' ASP.NET ends a request that failed before its handler ran this way.
        Public Overrides Sub CloseConnection()
            Finished.Set()
        End Sub

    End Class

End Namespace
