Imports System.Net
Imports RSToolKit.ReportService

''' <summary>
''' The rules of ReportServer (endpoint URL, credentials, connection check, folder tree) and frmAddRS's refusals.
''' </summary>
<Collection("Servers")>
Public Class ServerTests
    Inherits Fixtures

    <Fact>
    Public Sub ReportServer_appends_endpoint_once_and_sets_credentials()
        ' "/ReportService2005.asmx" is appended to the base URL, WebServiceURL keeps the base, and
        ' integrated security uses the very DefaultNetworkCredentials instance.
        Dim integrated As New ReportServer("http://h/ReportServer", True)
        Assert.Equal("http://h/ReportServer/ReportService2005.asmx", integrated.URL)
        Assert.Equal("http://h/ReportServer", integrated.WebServiceURL)
        Assert.Same(CredentialCache.DefaultNetworkCredentials, integrated.ws.Credentials)

        Dim explicit As New ReportServer("http://h/ReportServer/", False, "u", "p", "d")
        Assert.Equal("http://h/ReportServer/ReportService2005.asmx", explicit.URL)
        Dim c As NetworkCredential = explicit.ws.Credentials
        Assert.Equal({"u", "p", "d"}, {c.UserName, c.Password, c.Domain})

        ' A URL that already ends in the endpoint is kept as given.
        Assert.Equal("http://h/x/ReportService2005.asmx", New ReportServer("http://h/x/ReportService2005.asmx", True).URL)
    End Sub

    <Fact>
    Public Sub GetFolderAsNodes_gives_only_folders_named_by_path()
        Dim root As String = Servers.Folder(Servers.A)
        Dim f1 As String = Servers.Folder(Servers.A, root, "F1")
        Servers.Folder(Servers.A, f1, "F2")
        Servers.Report(Servers.A, root, "R")
        Dim top As TreeNode = Servers.A.GetFolderAsNodes()
        ' The top node is labelled with the server URL plus "/" and carries the ReportServer
        ' itself in its Tag.
        Assert.Equal(Servers.UrlA & "/", top.Text)
        Assert.Same(Servers.A, top.Tag)
        ' Find searches node Names, which hold full paths, while Text holds only the folder name;
        ' report R does not appear among the children.
        Dim node As TreeNode = top.Nodes.Find(root, False).Single()
        Assert.Equal({"F1"}, node.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal(f1, node.Nodes(0).Name)
        Assert.Equal(f1 & "/F2", node.Nodes(0).Nodes(0).Name)
        Assert.Equal(f1, CType(node.Nodes(0).Tag, CatalogItem).Path)
        ' A path that does not exist yields Nothing.
        Assert.Null(Servers.A.GetObjectsByPath(root & "/Missing"))
    End Sub

    <Fact>
    Public Sub AddRS_refuses_missing_or_malformed_url_and_server_that_does_not_answer()
        ' Port 0 lets the system pick a free port, and stopping the listener leaves a URL on which
        ' the connection is refused without any outside network.
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim closed As String = "http://127.0.0.1:" & CType(l.LocalEndpoint, IPEndPoint).Port & "/ReportServer"
        l.Stop()
        Dim f As frmAddRS = Track(New frmAddRS)
        f.Show()
        Dim refused = Function(url As String, dialog As String) As String
                          Member(f, "txtWSURL").Text = url
                          Using d As New Dialogs
                              ' Whichever window opens is closed with OK; validation refusals come
                              ' as MessageBoxForm and the connection failure as a plain Form, and
                              ' each attempt must show exactly one.
                              d.On(dialog, Sub(x) x.DialogResult = DialogResult.OK)
                              Click(f, "btnAdd_Click")
                              d.Verify()
                              Return d.Seen.Single()
                          End Using
                      End Function
        Assert.Contains("Sie müssen eine URL", refused("", "MessageBoxForm"))
        Assert.Contains("kein gültiges Format", refused("ftp://host/ReportServer", "MessageBoxForm"))
        Assert.Contains("could not be established", refused(closed, "Form"))
        ' After all three refusals the add dialog is still open, with no result set.
        Assert.Equal(DialogResult.None, f.DialogResult)
    End Sub
End Class
