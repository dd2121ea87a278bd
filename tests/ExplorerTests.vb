Imports System.Threading
Imports RSToolKit.ReportService

''' <summary>
''' One test for each job of the program, driven through frmExplorer's own handlers with server A registered the
''' way its user does it. Each test works in a folder of its own on the stand-in server.
''' </summary>
<Collection("Servers")>
Public Class ExplorerTests
    Inherits Fixtures

    Private ReadOnly A As ReportServer = Servers.A

    <Fact>
    Public Sub Start_shows_splash_then_asks_for_a_first_server_centred_on_screen()
        Using s As New frmSplash
            s.Show()
            ' Exactly two digits must follow the point, so "Version 1.05" passes and "Version 1.5"
            ' does not.
            Assert.Matches("^Version \d+\.\d\d$", Member(s, "Version").Text)
            Assert.NotEqual("Copyright", Member(s, "Copyright").Text)
        End Using
        ' Created directly and shown below, so its own start-up has to ask for the first server.
        Dim e As frmExplorer = Track(New frmExplorer)
        Dim position As FormStartPosition
        Using d As New Dialogs
            ' The start position is read before AddRS's handler runs on the dialog.
            d.On("frmAddRS", Sub(f)
                                 position = f.StartPosition
                                 AddRS(Servers.UrlA)(f)
                             End Sub)
            ' Showing the explorer is what raises frmAddRS here; no menu is clicked.
            e.Show()
            d.Verify()
        End Using
        Assert.Equal(FormStartPosition.CenterScreen, position)
        ' The single server node is labelled with the address plus a trailing slash.
        Assert.Equal(Servers.UrlA & "/", Tree(e).Nodes.Cast(Of TreeNode).Single().Text)
    End Sub

    <Fact>
    Public Sub Register_server_with_user_and_password_shows_its_folders_and_indexes_it()
        ' The folder is made on the second server before it is registered, so it has to be read
        ' from that server when the node is added.
        Dim root As String = Servers.Folder(Servers.B)
        Servers.Report(Servers.B, root, "Reg")
        Dim e As frmExplorer = Explorer()
        Using d As New Dialogs
            d.On("frmAddRS", AddRS(Servers.UrlB, "alice", "secret"))
            ' Added from the toolbar button, with a user and password typed into frmAddRS.
            Click(e, "tsbAddServer_Click")
            d.Verify()
        End Using
        Settle(e)
        ' Index 1 is the second server node, after the one the explorer already had.
        Dim node As TreeNode = Tree(e).Nodes(1)
        Dim rs As ReportServer = node.Tag
        Assert.Equal(Servers.UrlB & "/", node.Text)
        Assert.Same(node, Tree(e).SelectedNode)
        Assert.Same(rs, Member(e, "ActualRS"))
        ' Find with False looks only at direct children, so the test folder must sit one level
        ' under the server node, found by its path.
        Assert.Single(node.Nodes.Find(root, False))
        ' The typed user name ends up in the NetworkCredential of rs.ws.
        Assert.Equal("alice", CType(rs.ws.Credentials, Net.NetworkCredential).UserName)
        ' One row in the local Reports table for this server's URL and the report's path shows the
        ' new server was indexed; @p0 and @p1 take rs.URL and the path.
        Assert.Equal(1, Servers.Db("SELECT * FROM Reports r JOIN ReportServer s ON s.ServerID = r.ServerID WHERE s.URL = @p0 AND r.Path = @p1", rs.URL, root & "/Reg").Rows.Count)
    End Sub

    <Fact>
    Public Sub Remove_selected_server()
        Dim e As frmExplorer = Explorer()
        Tree(e).SelectedNode = Tree(e).Nodes(0)
        Click(e, "LöschenToolStripMenuItem_Click")
        Assert.Empty(Tree(e).Nodes)
        ' Both the tree and the RS list behind it must be empty afterwards, so the explorer here
        ' held this one server only.
        Assert.Empty(CType(Member(e, "RS"), ArrayList))
    End Sub

    <Fact>
    Public Sub Browse_fills_list_and_address_and_opens_folders()
        Dim root As String = Servers.Folder(A)
        Dim inner As String = Servers.Folder(A, root, "Sub")
        Servers.Report(A, root, "Visible")
        Servers.Report(A, root, "Secret")
        ' Secret is made hidden through its Hidden property, while Inner sits one folder down.
        A.ws.SetProperties(root & "/Secret", {New [Property] With {.Name = "Hidden", .Value = "True"}})
        Servers.Report(A, inner, "Inner")
        Dim e As frmExplorer = Explorer()

        Open(e, root)
        Dim items As Dictionary(Of String, ListViewItem) = List(e).Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.Text)
        ' A hidden report is still listed, and folders and reports appear in the same list.
        Assert.Equal({"Secret", "Sub", "Visible"}, Names(List(e)))
        ' The second column holds the item type and the third a size ending in " KB".
        Assert.Equal("Report", items("Visible").SubItems(1).Text)
        Assert.EndsWith(" KB", items("Visible").SubItems(2).Text)
        Assert.Equal("Folder", items("Sub").SubItems(1).Text)
        ' Hidden items are drawn in red, others in another colour.
        Assert.Equal(Drawing.Color.Red, items("Secret").ForeColor)
        Assert.NotEqual(Drawing.Color.Red, items("Visible").ForeColor)
        ' The address box shows the server address with ReportServer replaced by Reports, followed
        ' by the folder path.
        Assert.Equal(Servers.UrlA.Replace("ReportServer", "Reports") & root, Member(e, "txtCurrentPath").Text)

        [Select](e, "Sub")
        ' The sender is Nothing and the point 0,0, so the folder that opens comes from the
        ' selected item, not from where the click fell.
        Invoke(e, "lvReports_MouseDoubleClick", Nothing, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        ' Tree nodes are named by catalog path, so the selected node's Name is the Sub folder's
        ' path.
        Assert.Equal(inner, Tree(e).SelectedNode.Name)
        Assert.Equal({"Inner"}, Names(List(e)))

        ' Switching to list view also checks the matching menu item lvListe.
        Click(e, "ListeToolStripMenuItem_Click")
        Assert.Equal(View.List, List(e).View)
        Assert.True(Member(e, "lvListe").Checked)
    End Sub

    <Fact>
    Public Sub New_folder_in_selected_folder()
        Dim root As String = Servers.Folder(A)
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        Dim shown As String = Nothing
        Using d As New Dialogs
            d.On("frmNewFolder", Sub(f)
                                     ' The dialog's path box is read before the name is typed, to
                                     ' check that it shows the folder that was open.
                                     shown = Member(f, "txtPfad").Text
                                     Member(f, "txtOrdner").Text = "Neu"
                                     Member(f, "btnOK").PerformClick()
                                 End Sub)
            Click(e, "tvOrdner_Click")
            d.Verify()
        End Using
        Assert.Equal(root, shown)
        Assert.Equal(ItemTypeEnum.Folder, Servers.Item(A, root & "/Neu").Type)
        ' The new folder also gets a node, found anywhere in the tree by its path.
        Assert.Single(Tree(e).Nodes.Find(root & "/Neu", True))
        ' A name that is taken is refused by the server, and the error is shown.
        Open(e, root)
        Using d As New Dialogs
            d.On("frmNewFolder", Sub(f)
                                     Member(f, "txtOrdner").Text = "Neu"
                                     Member(f, "btnOK").PerformClick()
                                 End Sub).Error()
            Click(e, "tvOrdner_Click")
            d.Verify()
        End Using
        ' There is still a single child, so the second Neu was not created.
        Assert.Single(A.ws.ListChildren(root, False))
    End Sub

    <Fact>
    Public Sub New_data_source_in_current_folder()
        Dim root As String = Servers.Folder(A)
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        Using d As New Dialogs
            d.On("frmDataSource", Sub(f)
                                      Member(f, "txtName").Text = "Shop"
                                      Member(f, "txtConnectionString").Text = "Data Source=db"
                                      ' Windows authentication is ticked so that it can be read
                                      ' back as WindowsCredentials.
                                      Member(f, "cbWindowsAuthentication").Checked = True
                                      Member(f, "btnOK").PerformClick()
                                  End Sub)
            Click(e, "lvDatasource_Click")
            d.Verify()
        End Using
        Dim dsd As DataSourceDefinition = A.ws.GetDataSourceContents(root & "/Shop")
        Assert.Equal("Data Source=db", dsd.ConnectString)
        Assert.True(dsd.WindowsCredentials)
        ' The list of the open folder already shows the new data source.
        Assert.Equal({"Shop"}, Names(List(e)))
    End Sub

    <Fact>
    Public Sub New_report_from_rdl_file_overwrites_when_chosen()
        Dim root As String = Servers.Folder(A)
        ' Sales exists before the upload, so the new definition has to overwrite it.
        Servers.Report(A, root, "Sales")
        Dim file As String = Temp("Sales.rdl")
        IO.File.WriteAllBytes(file, Rdl("New sales"))
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        Using d As New Dialogs
            d.On("frmNewReport", Sub(f)
                                     ' A nested Dialogs answers the file dialog that btnLoad opens
                                     ' from inside frmNewReport, with the .rdl path.
                                     Using inner As New Dialogs
                                         inner.File(file)
                                         Member(f, "btnLoad").PerformClick()
                                     End Using
                                     Member(f, "cbOverwrite").Checked = True
                                     Member(f, "btnOK").PerformClick()
                                 End Sub)
            Click(e, "SQLServerReportToolStripMenuItem1_Click")
            d.Verify()
        End Using
        ' The stored definition must match the file byte for byte.
        Assert.Equal(IO.File.ReadAllBytes(file), A.ws.GetReportDefinition(root & "/Sales"))
    End Sub

    <Fact>
    Public Sub Upload_rdl_and_rds_files_lists_the_failed_ones()
        Dim root As String = Servers.Folder(A)
        ' One file of each uploadable kind, plus a .txt that cannot be uploaded.
        Dim report As String = Temp("Up1.rdl"), source As String = Temp("Up2.rds"), other As String = Temp("Up3.txt")
        IO.File.WriteAllBytes(report, Rdl("Up"))
        ' A data source file in the form Upload reads: ConnectionString and Extension under the root element.
        IO.File.WriteAllText(source, "<RptDataSource><ConnectionString>Data Source=db</ConnectionString><Extension>SQL</Extension></RptDataSource>")
        IO.File.WriteAllText(other, "text")
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        ' Mono's dialog reads several quoted names in its current folder, which must exist.
        CType(Member(e, "ofdUpload"), FileDialog).InitialDirectory = IO.Path.GetDirectoryName(report)
        Using d As New Dialogs
            ' All three are picked in one go, and an error message is expected.
            d.File(report, source, other).Error()
            Click(e, "UploadToolStripMenuItem_Click")
            d.Verify()
            ' The last message names the .txt and not the .rds, so only the failed file is listed.
            Assert.Contains("Up3.txt", d.Seen.Last())
            Assert.DoesNotContain("Up2", d.Seen.Last())
        End Using
        ' Items are named after the file without its extension.
        Assert.Equal(ItemTypeEnum.Report, Servers.Item(A, root & "/Up1").Type)
        Assert.Equal("Data Source=db", A.ws.GetDataSourceContents(root & "/Up2").ConnectString)
    End Sub

    <Fact>
    Public Sub Delete_selected_list_items_after_confirmation()
        Dim root As String = Servers.Folder(A)
        Servers.Report(A, root, "Del1")
        Servers.Report(A, root, "Del2")
        Servers.Report(A, root, "Keep")
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        ' Both items are selected, and the single Msg answer is Yes.
        [Select](e, "Del1", "Del2")
        Using d As New Dialogs
            d.Msg(DialogResult.Yes)
            Click(e, "lvLoeschen_Click")
            d.Verify()
        End Using
        Assert.Equal({"Keep"}, Names(List(e)))
        ' Both the list and the server keep only Keep.
        Assert.Equal({"Keep"}, A.ws.ListChildren(root, False).Select(Function(i) i.Name))
    End Sub

    <Fact>
    Public Sub Rename_from_tree_and_from_list()
        Dim root As String = Servers.Folder(A)
        Dim old As String = Servers.Folder(A, root, "Old")
        Servers.Report(A, root, "R1")
        Dim e As frmExplorer = Explorer()
        ' The folder Old is opened, so the tree command renames it.
        Open(e, old)
        Dim parent As String = Nothing, name As String = Nothing
        Using d As New Dialogs
            d.On("frmRename", Sub(f)
                                  parent = Member(f, "txtPfad").Text
                                  name = Member(f, "txtName").Text
                                  Member(f, "txtName").Text = "New"
                                  Member(f, "btnOK").PerformClick()
                              End Sub)
            Click(e, "tvUmbenennen_Click")
            d.Verify()
        End Using
        ' The dialog shows the parent path with a trailing slash and the current name on its own.
        Assert.Equal(root & "/", parent)
        Assert.Equal("Old", name)
        ' The node is now found under the new path.
        Assert.Single(Tree(e).Nodes.Find(root & "/New", True))

        Open(e, root)
        [Select](e, "R1")
        Using d As New Dialogs
            d.On("frmRename", Sub(f)
                                  Member(f, "txtName").Text = "R2"
                                  Member(f, "btnOK").PerformClick()
                              End Sub)
            Click(e, "lvUmbenennen_Click")
            d.Verify()
        End Using
        ' The list shows the folder renamed in the first step and the renamed report.
        Assert.Equal({"New", "R2"}, Names(List(e)))
    End Sub

    <Fact>
    Public Sub Move_list_items_to_chosen_folder()
        Dim root As String = Servers.Folder(A)
        Dim target As String = Servers.Folder(A, root, "Target")
        Servers.Report(A, root, "M1")
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        [Select](e, "M1")
        Using d As New Dialogs
            d.On("frmMove", MoveTo(target))
            Click(e, "lvVerschieben_Click")
            d.Verify()
        End Using
        ' The moved report is found under Target, and the open folder's list no longer shows it.
        Assert.NotNull(Servers.Item(A, target & "/M1"))
        Assert.Equal({"Target"}, Names(List(e)))
    End Sub

    <Fact>
    Public Sub Copy_tree_folder_recursively_to_another_server()
        Dim root As String = Servers.Folder(A)
        Dim source As String = Servers.Folder(A, root, "Src")
        Servers.Folder(A, source, "Deep")
        Servers.Report(A, source, "C1")
        A.ws.SetProperties(source & "/C1", {New [Property] With {.Name = "Description", .Value = "Copied"}})
        Dim target As String = Servers.Folder(Servers.B)
        Dim e As frmExplorer = Explorer()
        Using d As New Dialogs
            d.On("frmAddRS", AddRS(Servers.UrlB))
            ' The second server is added from the menu item rather than the toolbar button.
            Click(e, "HinzufügenToolStripMenuItem_Click")
            d.Verify()
        End Using
        Settle(e)
        Open(e, source)
        Using d As New Dialogs
            ' The copy's target is a folder on the second server.
            d.On("frmMove", MoveTo(target, 1))
            Click(e, "tvKopieren_Click")
            d.Verify()
        End Using
        ' Deep arriving shows that the copy goes down into subfolders.
        Assert.Equal(ItemTypeEnum.Folder, Servers.Item(Servers.B, target & "/Src/Deep").Type)
        ' The report's description is copied along with it.
        Assert.Equal("Copied", Servers.Item(Servers.B, target & "/Src/C1").Description)
        Assert.Equal(A.ws.GetReportDefinition(source & "/C1"), Servers.B.ws.GetReportDefinition(target & "/Src/C1"))
        ' The source report stays, so this was a copy and not a move.
        Assert.NotNull(Servers.Item(A, source & "/C1"))
    End Sub

    <Fact>
    Public Sub Export_report_as_PDF_to_file()
        Dim root As String = Servers.Folder(A)
        Servers.Report(A, root, "Ex1")
        Dim file As String = Temp("Ex1.pdf")
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        [Select](e, "Ex1")
        Using d As New Dialogs
            ' The save dialog is answered with a .pdf path.
            d.File(file)
            Click(e, "AdobePDFToolStripMenuItem_Click")
            d.Verify()
        End Using
        ' A PDF file starts with the bytes %PDF, read here as ASCII.
        Assert.StartsWith("%PDF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(file)))
    End Sub

    <Fact>
    Public Sub Save_report_definition_to_file()
        Dim root As String = Servers.Folder(A)
        Servers.Report(A, root, "Def1")
        Dim file As String = Temp("Def1.rdl")
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        [Select](e, "Def1")
        Using d As New Dialogs
            d.File(file)
            Click(e, "lvSQLRS_Click")
            d.Verify()
        End Using
        ' The saved file equals, byte for byte, the definition the server returns.
        Assert.Equal(A.ws.GetReportDefinition(root & "/Def1"), IO.File.ReadAllBytes(file))
    End Sub

    <Fact>
    Public Sub Snapshot_of_each_selected_report()
        Dim root As String = Servers.Folder(A)
        Servers.Report(A, root, "S1")
        Servers.Report(A, root, "S2")
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        [Select](e, "S1", "S2")
        ' There is no Dialogs block, so the command runs without asking anything.
        Click(e, "SnapshotErstellenToolStripMenuItem_Click")
        ' Each selected report gets exactly one history snapshot.
        Assert.Single(A.ws.ListReportHistory(root & "/S1"))
        Assert.Single(A.ws.ListReportHistory(root & "/S2"))
    End Sub

    <Fact>
    Public Sub Item_properties_from_list_and_tree_show_and_save_values()
        Dim root As String = Servers.Folder(A)
        Servers.Report(A, root, "P1")
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        [Select](e, "P1")
        Dim shown As New List(Of String)
        Using d As New Dialogs
            d.On("frmProperties", Sub(f)
                                      ' The path comes first, then each list's item names joined
                                      ' with commas.
                                      shown.Add(Member(f, "txtPath").Text)
                                      shown.AddRange({"lvSnapshots", "lvSecurity", "lvDataSource", "lvParameter"}.Select(Function(n) String.Join(",", Names(Member(f, n)))))
                                      Member(f, "txtBeschreibung").Text = "Quarterly"
                                      Member(f, "cbVersteckt").Checked = True
                                      Member(f, "btnOK").PerformClick()
                                  End Sub)
            Click(e, "lvEigenschaften_Click")
            d.On("frmProperties", Sub(f)
                                      Member(f, "txtBeschreibung").Text = "Folder text"
                                      Member(f, "btnOK").PerformClick()
                                  End Sub)
            ' The tree's properties command acts on the folder selected in the tree, here the test
            ' folder.
            Click(e, "EigenschaftenToolStripMenuItem_Click")
            d.Verify()
        End Using
        ' With comma joins, each single name means that list holds one entry; the empty snapshot
        ' list shows the text No items available.
        Assert.Equal({root & "/P1", "No items available", "BUILTIN\Administrators", "Shop", "Year"}, shown)
        Assert.Equal("Quarterly", Servers.Item(A, root & "/P1").Description)
        Assert.True(Servers.Item(A, root & "/P1").Hidden)
        ' Hiding P1 turns its list entry red, as in the browse test.
        Assert.Equal(Drawing.Color.Red, List(e).Items(0).ForeColor)
        Assert.Equal("Folder text", Servers.Item(A, root).Description)
        ' The node's CatalogItem in Tag is updated too, not only the item on the server.
        Assert.Equal("Folder text", CType(Tree(e).SelectedNode.Tag, CatalogItem).Description)
    End Sub

    <Fact>
    Public Sub Server_properties_from_server_node()
        Dim e As frmExplorer = Explorer()
        ' With the server node selected, the same properties command opens the server's dialog
        ' instead.
        Tree(e).SelectedNode = Tree(e).Nodes(0)
        Dim values As New Dictionary(Of String, String)
        Using d As New Dialogs
            d.On("frmServerProperties", Sub(f)
                                            For Each i As ListViewItem In Member(f, "lvEigenschaften").Items
                                                values(i.Text) = i.SubItems(1).Text
                                            Next
                                            Member(f, "btnOK").PerformClick()
                                        End Sub)
            Click(e, "EigenschaftenToolStripMenuItem_Click")
            d.Verify()
        End Using
        ' The URL row shows the ReportService2005.asmx endpoint under the server address.
        Assert.Equal(Servers.UrlA & "/ReportService2005.asmx", values("URL"))
        ' Edition and version only have to be filled in; their values are not checked.
        Assert.False(String.IsNullOrEmpty(values("Edition")))
        Assert.False(String.IsNullOrEmpty(values("Version number")))
    End Sub

    <Fact>
    Public Sub Preview_shows_the_report_the_server_renders()
        Dim root As String = Servers.Folder(A)
        Servers.Report(A, root, "Pre1", Rdl("Preview text"))
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        [Select](e, "Pre1")
        Dim shown As String = Nothing
        Using d As New Dialogs
            d.On("frmPreview", Sub(f)
                                   ' Rendering is the ReportViewer's text box; in Remote mode it
                                   ' holds the text the report server returns for the report, so
                                   ' the report's own text shows in it.
                                   shown = Member(Member(f, "ReportViewer"), "Rendering").Text
                                   ' Setting DialogResult closes the modal form without pressing a
                                   ' button.
                                   f.DialogResult = DialogResult.Cancel
                               End Sub)
            Click(e, "lvPreview_Click")
            d.Verify()
        End Using
        Assert.Contains("Preview text", shown)
    End Sub

    <Fact>
    Public Sub Report_definition_viewer_shows_tree_and_info_report()
        Dim root As String = Servers.Folder(A)
        Servers.Report(A, root, "Rdl1", Rdl("Rdl1", "Amount"))
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        [Select](e, "Rdl1")
        Dim top As TreeNode = Nothing, sources As String() = Nothing, grids As Integer
        Using d As New Dialogs
            d.On("frmShowRDL", Sub(f)
                                   top = Member(f, "tvRDL").Nodes(0)
                                   Dim viewer As Control = Member(f, "ReportViewer")
                                   ' Each entry is a data source's name with its row count
                                   ' appended directly.
                                   sources = CType(Member(viewer, "LocalReport").DataSources, IEnumerable(Of Microsoft.Reporting.WinForms.ReportDataSource)).Select(Function(s) s.Name & s.Value.Rows.Count).ToArray()
                                   ' Controls(0) is the viewer's Pages panel, added first in its
                                   ' constructor; five grids mean each of the five sources got a
                                   ' table.
                                   grids = viewer.Controls(0).Controls.OfType(Of DataGridView).Count
                                   Member(f, "btnOK").PerformClick()
                               End Sub)
            Click(e, "RDLViewerToolStripMenuItem_Click")
            d.Verify()
        End Using
        ' The top node is Report, with DataSets among its children.
        Assert.Equal("Report", top.Text)
        Assert.Contains("DataSets", top.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal({"RDLDataSet_Generic1", "RDLDataSet_Security1", "RDLDataSet_DataSources1", "RDLDataSet_Queries1", "RDLDataSet_Fields1"}, sources)
        Assert.Equal(5, grids)
    End Sub

    <Fact>
    Public Sub Search_reports_by_name_lists_no_folders()
        Dim root As String = Servers.Folder(A)
        Dim zeta As String = Servers.Folder(A, root, "Zeta")
        Servers.Report(A, zeta, "Zeta report")
        Servers.Report(A, root, "Other")
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        ' Lower-case zeta still finds Zeta report inside the Zeta folder, while the folder itself
        ' and Other are left out.
        Member(e, "txtSearch").Text = "zeta"
        Click(e, "ssmReport_Click")
        Assert.Equal({"Zeta report"}, Names(List(e)))
    End Sub

    <Fact>
    Public Sub Index_server_then_search_indexed_columns()
        Dim e As frmExplorer = Explorer()
        Dim root As String = Servers.Folder(A)
        ' The second Rdl argument is the name searched for in the columns later.
        Servers.Report(A, root, "Idx1", Rdl("Idx1", "IdxColumn21"))
        Tree(e).SelectedNode = Tree(e).Nodes(0)
        Using d As New Dialogs
            d.On("frmReindex", Sub(f)
                                   Dim ok As Button = Member(f, "btnOK")
                                   ' btnOK is polled for up to 60 seconds, with DoEvents keeping
                                   ' the dialog's messages flowing while this handler waits inside
                                   ' it; after the limit it is clicked anyway and the search below
                                   ' fails.
                                   Dim until As Date = Now.AddSeconds(60)
                                   Do Until ok.Enabled OrElse Now > until
                                       Application.DoEvents()
                                       Thread.Sleep(10)
                                   Loop
                                   ok.PerformClick()
                               End Sub)
            Click(e, "IndexServerToolStripMenuItem_Click")
            d.Verify()
        End Using
        Member(e, "txtSearch").Text = "IdxColumn21"
        Click(e, "ssmColumns_Click")
        ' Column search results go to the dgvSearch grid, whose DataTable must hold exactly one
        ' row with the report's path.
        Dim t As DataTable = Member(e, "dgvSearch").DataSource
        Assert.Equal(root & "/Idx1", t.Rows.Cast(Of DataRow).Single()("Path"))
        ' The search tab is brought to the front.
        Assert.Same(Member(e, "tpSearch"), Member(e, "TabControl").SelectedTab)
    End Sub

    <Fact>
    Public Sub Refresh_reloads_tree_and_list()
        Dim root As String = Servers.Folder(A)
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        ' These are added on the server after the folder was opened, so only the refresh can show
        ' them.
        Dim added As String = Servers.Folder(A, root, "Later")
        Servers.Report(A, root, "LaterReport")
        Click(e, "tsbRefresh_Click")
        Settle(e)
        Assert.Single(Tree(e).Nodes.Find(added, True))
        ' The same folder is selected again after the reload.
        Assert.Same(Tree(e).Nodes.Find(root, True).Single(), Tree(e).SelectedNode)
        Assert.Equal({"Later", "LaterReport"}, Names(List(e)))
    End Sub

    <Fact>
    Public Sub Schema_page_info_licence_and_exit()
        Dim e As frmExplorer = Explorer()
        Tree(e).SelectedNode = Tree(e).Nodes(0)
        Dim version As String = Nothing, licence As String = Nothing, schema As String = Nothing
        Using d As New Dialogs
            d.On("frmBrowser", Sub(f)
                                   ' strURL is read as a value, not a control: it is the address
                                   ' the schema page is opened with.
                                   schema = Member(f, "strURL")
                                   f.DialogResult = DialogResult.Cancel
                               End Sub)
            d.On("frmInfo", Sub(f)
                                version = Member(f, "Version").Text
                                Member(f, "btnOK").PerformClick()
                            End Sub)
            d.On("frmLicense", Sub(f)
                                   licence = Member(f, "txtLicense").Text
                                   Member(f, "btnOK").PerformClick()
                               End Sub)
            Click(e, "ReportDefinitionLanguageXMLSchemaToolStripMenuItem1_Click")
            Click(e, "InfoToolStripMenuItem_Click")
            Click(e, "LicenseToolStripMenuItem_Click")
            d.Verify()
        End Using
        Assert.Equal(Servers.UrlA & "/reportdefinition.xsd", schema)
        ' This check is looser than the splash check, allowing any number of digits after the
        ' point.
        Assert.Matches("^Version \d+\.\d+", version)
        Assert.False(String.IsNullOrWhiteSpace(licence))
        Click(e, "BeendenToolStripMenuItem_Click")
        ' Exit leaves the form no longer visible.
        Assert.False(e.Visible)
    End Sub
End Class
