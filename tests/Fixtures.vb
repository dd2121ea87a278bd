Imports System.Data.SqlServerCe
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports ReportServerStandIn

' Forms, one shared index database and the stand-in servers are used by every test, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test class belongs to this collection, which removes the stand-in servers' site folders after its last test.
''' (Their Stop unloads the ASP.NET domain, which under Mono aborts the calling thread or hangs at exit.)
''' </summary>
<CollectionDefinition("Servers")>
Public Class ServersCollection
    Implements ICollectionFixture(Of ServersCollection), IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Servers.Hosts.ForEach(Sub(h) IO.Directory.Delete(Fixtures.Member(h, "_Site"), True))
    End Sub
End Class

''' <summary>
''' The two stand-in report servers of the test run (A for most tests, B as a second registered server), each on a
''' free loopback port, and the index database beside the runner, emptied once at the start.
''' </summary>
Public NotInheritable Class Servers
    Public Shared ReadOnly Hosts As New List(Of ReportServerHost)
    Public Shared ReadOnly UrlA As String = Start()
    Public Shared ReadOnly UrlB As String = Start()
    Public Shared ReadOnly A As New ReportServer(UrlA, True)
    Public Shared ReadOnly B As New ReportServer(UrlB, True)
    Public Shared ReadOnly DatabasePath As String = IO.Path.Combine(Application.StartupPath, "RSToolKitDB.sdf")
    Private Shared Count As Integer
    ''' <summary>The top folders made since the last Clean, each with its server.</summary>
    Private Shared ReadOnly Made As New List(Of KeyValuePair(Of ReportServer, String))

    Shared Sub New()
        Db("DELETE FROM Fields") : Db("DELETE FROM Reports") : Db("DELETE FROM ReportServer")
    End Sub

    Private Shared Function Start() As String
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Hosts.Add(ReportServerHost.Start("http://127.0.0.1:" & port & "/"))
        Return "http://127.0.0.1:" & port & "/ReportServer"
    End Function

    ''' <summary>A new folder with a name of its own (T1, T2, ...) or the given name, below the root or parent.</summary>
    Public Shared Function Folder(ByVal rs As ReportServer, Optional ByVal parent As String = "/", Optional ByVal name As String = Nothing) As String
        Count += 1
        If name Is Nothing Then name = "T" & Count
        rs.ws.CreateFolder(name, parent, Nothing)
        If parent = "/" Then Made.Add(New KeyValuePair(Of ReportServer, String)(rs, "/" & name))
        Return If(parent = "/", "", parent) & "/" & name
    End Function

    ''' <summary>Deletes the top folders a test made, so that each explorer indexes a small catalog.</summary>
    Public Shared Sub Clean()
        For Each m As KeyValuePair(Of ReportServer, String) In Made
            Try
                m.Key.ws.DeleteItem(m.Value)
            Catch ex As Web.Services.Protocols.SoapException
            End Try
        Next
        Made.Clear()
    End Sub

    Public Shared Function Report(ByVal rs As ReportServer, ByVal parent As String, ByVal name As String, Optional ByVal rdl As Byte() = Nothing) As String
        rs.ws.CreateReport(name, parent, True, If(rdl, Fixtures.Rdl(name)), Nothing)
        Return parent & "/" & name
    End Function

    Public Shared Function Item(ByVal rs As ReportServer, ByVal path As String) As ReportService.CatalogItem
        Return rs.ws.ListChildren(path.Substring(0, Math.Max(path.LastIndexOf("/"c), 1)), False).FirstOrDefault(Function(i) i.Path = path)
    End Function

    ''' <summary>Runs SQL on the index database and gives back the rows.</summary>
    Public Shared Function Db(ByVal sql As String, ParamArray ByVal values As Object()) As DataTable
        Dim cmd As New SqlCeCommand(sql, New SqlCeConnection("Data Source=" & DatabasePath & ";"))
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.Add(New SqlCeParameter("@p" & i, values(i)))
        Next
        Dim t As New DataTable
        Call New SqlCeDataAdapter(cmd).Fill(t)
        Return t
    End Function
End Class

''' <summary>
''' Answers the modal dialogs that the code under test opens, in order, from a timer on the test's thread. Each
''' answer names the dialog's class (MessageBoxForm for MsgBox, Form for the exception message box, DialogForm for
''' a file dialog); a dialog no answer waits for is cancelled and kept in Seen, as is every dialog's text.
''' </summary>
Public Class Dialogs
    Implements IDisposable
    Private Shared Active As New Stack(Of Dialogs)
    Private ReadOnly Answers As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    Private ReadOnly Handled As New HashSet(Of Form)
    Private WithEvents Clock As New System.Windows.Forms.Timer With {.Interval = 50}
    Public ReadOnly Seen As New List(Of String)
    Public Unexpected As Integer

    Public Sub New()
        Active.Push(Me)
        Clock.Start()
    End Sub

    Public Function [On](ByVal dialogClass As String, ByVal answer As Action(Of Form)) As Dialogs
        Answers.Enqueue(New KeyValuePair(Of String, Action(Of Form))(dialogClass, answer))
        Return Me
    End Function

    Public Function Msg(ByVal result As DialogResult) As Dialogs
        Return [On]("MessageBoxForm", Sub(f) f.DialogResult = result)
    End Function

    Public Function [Error]() As Dialogs
        Return [On]("Form", Sub(f) f.DialogResult = DialogResult.OK)
    End Function

    ''' <summary>Types the path (several are quoted) into a file dialog and presses its Open/Save button.</summary>
    Public Function File(ParamArray ByVal paths As String()) As Dialogs
        Return [On]("DialogForm", Sub(f)
                                      Dim fd As Object = Fixtures.Member(f, "owner")
                                      Fixtures.Member(fd, "fileNameComboBox").Text = If(paths.Length = 1, paths(0), String.Join(" ", paths.Select(Function(p) """" & p & """")))
                                      Fixtures.Member(fd, "openSaveButton").PerformClick()
                                  End Sub)
    End Function

    ''' <summary>Every answer was used and no other dialog came up.</summary>
    Public Sub Verify()
        Assert.True(Answers.Count = 0 AndAlso Unexpected = 0, "Dialogs: " & String.Join(" / ", Seen) & "; unanswered " & Answers.Count)
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        If Active.Peek() IsNot Me Then Return
        ' A file dialog keeps its form from one showing to the next.
        Handled.RemoveWhere(Function(x) Not x.Visible)
        Dim open As Form() = Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible).ToArray()
        ' After a dialog that no answer waits for, every dialog is cancelled, so that the test ends.
        If Unexpected > 0 Then Array.ForEach(open, Sub(x) x.DialogResult = DialogResult.Cancel)
        Dim f As Form = open.LastOrDefault(Function(x) Not Handled.Contains(x))
        If f Is Nothing Then Return
        Handled.Add(f)
        Seen.Add(f.GetType().Name & ": " & f.Text & " " & Describe(f))
        Dim answer As Action(Of Form) = Sub(x) Throw New InvalidOperationException("not expected")
        If Answers.Count > 0 AndAlso Answers.Peek().Key = f.GetType().Name Then answer = Answers.Dequeue().Value
        ' Answered after this tick, so that a dialog the answer opens gets ticks of its own.
        f.BeginInvoke(New Action(Sub()
                                     Try
                                         answer(f)
                                     Catch ex As Exception
                                         Unexpected += 1
                                         Seen.Add(ex.Message)
                                         f.DialogResult = DialogResult.Cancel
                                     End Try
                                 End Sub))
    End Sub

    Private Shared Function Describe(ByVal c As Control) As String
        Dim mb As FieldInfo = c.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim s As String = If(mb Is Nothing, "", CStr(mb.GetValue(c)))
        For Each child As Control In c.Controls
            If TypeOf child Is Label OrElse TypeOf child Is TextBox Then s &= " " & child.Text
            s &= Describe(child)
        Next
        Return s
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
        Active.Pop()
    End Sub
End Class

''' <summary>
''' Base of the tests: reflection on the program's private members, the explorer as its user opens it, and clean-up of
''' the forms a test opened.
''' </summary>
Public MustInherit Class Fixtures
    Implements IDisposable
    Private ReadOnly Opened As New List(Of Form)

    Protected Sub New()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
    End Sub

    ''' <summary>A field or property of any visibility (WithEvents controls are properties).</summary>
    Public Shared Function Member(ByVal obj As Object, ByVal name As String) As Object
        Const All As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
        Dim t As Type = obj.GetType()
        Do Until t Is Nothing
            Dim p As PropertyInfo = t.GetProperty(name, All Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(obj, Nothing)
            Dim fi As FieldInfo = t.GetField(name, All Or BindingFlags.DeclaredOnly)
            If fi IsNot Nothing Then Return fi.GetValue(obj)
            t = t.BaseType
        Loop
        Throw New MissingMemberException(obj.GetType().Name, name)
    End Function

    ''' <summary>Calls a private method or handler, e.g. Invoke(form, "lvLoeschen_Click", Nothing, EventArgs.Empty).</summary>
    Public Shared Function Invoke(ByVal obj As Object, ByVal name As String, ParamArray ByVal args As Object()) As Object
        Dim m As MethodInfo = obj.GetType().GetMethods(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance) _
            .First(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length)
        Try
            Return m.Invoke(obj, args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    Public Shared Sub Click(ByVal obj As Object, ByVal handler As String)
        Invoke(obj, handler, Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>The answer to frmAddRS that registers url, with the current user or with user and password.</summary>
    Public Shared Function AddRS(ByVal url As String, Optional ByVal user As String = Nothing, Optional ByVal password As String = Nothing) As Action(Of Form)
        Return Sub(f)
                   If user IsNot Nothing Then Member(f, "cbWSIS").Checked = False : Member(f, "txtWSUsername").Text = user : Member(f, "txtWSPassword").Text = password
                   Member(f, "txtWSURL").Text = url
                   Member(f, "btnAdd").PerformClick()
               End Sub
    End Function

    ''' <summary>Shows the explorer, registers server A in the dialog its Load opens, and waits for the indexer.</summary>
    Protected Function Explorer() As frmExplorer
        Dim e As frmExplorer = Track(New frmExplorer)
        Using d As New Dialogs
            d.On("frmAddRS", AddRS(Servers.UrlA))
            e.Show()
            d.Verify()
        End Using
        Settle(e)
        Return e
    End Function

    ''' <summary>Disposes the form after the test.</summary>
    Protected Function Track(Of T As Form)(ByVal f As T) As T
        Opened.Add(f)
        Return f
    End Function

    Protected Shared Function Tree(ByVal e As frmExplorer) As TreeView
        Return Member(e, "tvReportServer")
    End Function

    Protected Shared Function List(ByVal e As frmExplorer) As ListView
        Return Member(e, "lvReports")
    End Function

    ''' <summary>Selects the folder's node in the explorer tree, which fills the list.</summary>
    Protected Shared Sub Open(ByVal e As frmExplorer, ByVal path As String)
        Tree(e).SelectedNode = Tree(e).Nodes.Find(path, True).Single()
    End Sub

    ''' <summary>Selects the explorer's list items with these names (and no others).</summary>
    Protected Shared Sub [Select](ByVal e As frmExplorer, ParamArray ByVal names As String())
        Pick(List(e), names)
    End Sub

    Public Shared Sub Pick(ByVal lv As ListView, ParamArray ByVal names As String())
        ' Items of a list view without a window can't be selected, e.g. on a tab page not yet shown.
        Dim h As IntPtr = lv.Handle
        For Each i As ListViewItem In lv.Items
            i.Selected = names.Contains(i.Text)
        Next
        Assert.Equal(names.Length, lv.SelectedItems.Count)
    End Sub

    Public Shared Function Names(ByVal lv As ListView) As String()
        Return lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t).ToArray()
    End Function

    ''' <summary>The answer to frmMove that picks the server (by its place in the list) and the folder (root: "/").</summary>
    Public Shared Function MoveTo(ByVal path As String, Optional ByVal server As Integer = 0) As Action(Of Form)
        Return Sub(f)
                   Member(f, "cbReportServer").SelectedIndex = server
                   Dim tv As TreeView = Member(f, "tvOrdner")
                   tv.SelectedNode = If(path = "/", tv.Nodes(0), tv.Nodes.Find(path, True).Single())
                   Member(f, "btnOK").PerformClick()
               End Sub
    End Function

    ''' <summary>Waits until the explorer's background indexer has finished.</summary>
    Protected Shared Sub Settle(ByVal e As frmExplorer)
        Dim bw As ComponentModel.BackgroundWorker = Member(e, "bwIndexer")
        Dim until As Date = Now.AddSeconds(120)
        Do While bw.IsBusy AndAlso Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Application.DoEvents()
        Assert.False(bw.IsBusy, "indexer still busy")
    End Sub

    Protected Shared Function Temp(ByVal name As String) As String
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "rstk-tests-" & Process.GetCurrentProcess().Id)
        IO.Directory.CreateDirectory(dir)
        Return IO.Path.Combine(dir, name)
    End Function

    ''' <summary>
    ''' A report definition with data source Shop, data set Orders (query, then a field of type String for each name
    ''' given), parameter Year and a text box whose text is the title.
    ''' </summary>
    Public Shared Function Rdl(ByVal title As String, ParamArray ByVal fields As String()) As Byte()
        Dim x As String = "<Report xmlns=""http://schemas.microsoft.com/sqlserver/reporting/2005/01/reportdefinition"" xmlns:rd=""http://schemas.microsoft.com/SQLServer/reporting/reportdesigner"">" &
            "<DataSources><DataSource Name=""Shop""><ConnectionProperties><DataProvider>SQL</DataProvider><ConnectString>Data Source=db;Initial Catalog=Shop</ConnectString></ConnectionProperties></DataSource></DataSources>" &
            "<DataSets><DataSet Name=""Orders""><Query><DataSourceName>Shop</DataSourceName><CommandText>SELECT * FROM Orders</CommandText></Query><Fields>" &
            String.Concat(fields.Select(Function(f) "<Field Name=""" & f & """><DataField>" & f & "</DataField><rd:TypeName>System.String</rd:TypeName></Field>")) &
            "</Fields></DataSet></DataSets>" &
            "<ReportParameters><ReportParameter Name=""Year""><DataType>Integer</DataType><Prompt>Year</Prompt></ReportParameter></ReportParameters>" &
            "<Body><ReportItems><Textbox Name=""Title""><Value>" & title & "</Value></Textbox></ReportItems><Height>1in</Height></Body><Width>6in</Width></Report>"
        Return Text.Encoding.UTF8.GetBytes(x)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Opened
            If TypeOf f Is frmExplorer AndAlso Not f.IsDisposed Then Settle(CType(f, frmExplorer))
            f.Dispose()
        Next
        Servers.Clean()
    End Sub
End Class
