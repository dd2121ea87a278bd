Imports RSToolKit.ReportService

''' <summary>
''' The rules and branches under frmExplorer's jobs: its path helpers, IsExist and the "Copy of " naming, the search
''' that drops folders, deleting from the tree, moving from the tree and by dragging, copying to a server's root.
''' </summary>
<Collection("Servers")>
Public Class ExplorerRulesTests
    Inherits Fixtures

    Private ReadOnly A As ReportServer = Servers.A

    <Fact>
    Public Sub Path_helpers_split_and_join_catalog_paths()
        ' The helpers are called by name through Invoke and only strings go in, so no server setup
        ' is needed.
        Dim e As frmExplorer = Track(New frmExplorer)
        Assert.Equal("/A", Invoke(e, "GetParentPath", "/A/B"))
        ' One level below the root gives "/", and "/" itself stays "/" instead of becoming empty.
        Assert.Equal("/", Invoke(e, "GetParentPath", "/A"))
        Assert.Equal("/", Invoke(e, "GetParentPath", "/"))
        Assert.Equal("B", Invoke(e, "GetNameFromPath", "/A/B"))
        ' A folder path that already ends in "/" gets no second slash, so "/A/" and "B" give
        ' "/A/B", just as "/" and "B" give "/B".
        Assert.Equal("/A/B", Invoke(e, "PathCombine", "/A/", "B"))
        Assert.Equal("/B", Invoke(e, "PathCombine", "/", "B"))
    End Sub

    <Fact>
    Public Sub Name_clash_at_target_prefixes_Copy_of_until_free_in_that_folder()
        ' Src and Dest sit side by side under the test's own folder, and Dest already holds X and
        ' Copy of X, so the moved X has to take two prefixes.
        Dim root As String = Servers.Folder(A)
        Dim source As String = Servers.Folder(A, root, "Src")
        Dim target As String = Servers.Folder(A, root, "Dest")
        Servers.Report(A, source, "X")
        Servers.Report(A, target, "X")
        Servers.Report(A, target, "Copy of X")
        ' The same name below the target folder does not count as a clash.
        Servers.Report(A, Servers.Folder(A, target, "Deeper"), "Copy of Copy of X")
        Dim e As frmExplorer = Explorer()
        Open(e, source)
        [Select](e, "X")
        Using d As New Dialogs
            d.On("frmMove", MoveTo(target))
            ' The move dialog answers with Dest, so X leaves Src and lands under its first free
            ' name there.
            Click(e, "lvVerschieben_Click")
            d.Verify()
        End Using
        ' In sorted order "Copy of Copy of X" comes before "Copy of X" because their ninth
        ' characters are C and X; the lone X is the one that was already in Dest.
        Assert.Equal({"Copy of Copy of X", "Copy of X", "Deeper", "X"}, A.ws.ListChildren(target, False).Select(Function(i) i.Name).OrderBy(Function(n) n))
        ' An empty source shows the item was moved, not copied.
        Assert.Empty(A.ws.ListChildren(source, False))
    End Sub

    <Fact>
    Public Sub Search_matching_only_folders_lists_nothing()
        ' The only item named Ypsilon is a folder, so an empty list shows that folders are left
        ' out of the results.
        Servers.Folder(A, Servers.Folder(A), "Ypsilon")
        Dim e As frmExplorer = Explorer()
        Tree(e).SelectedNode = Tree(e).Nodes(0)
        Member(e, "txtSearch").Text = "Ypsilon"
        Click(e, "ssmReport_Click")
        Assert.Empty(List(e).Items)
    End Sub

    <Fact>
    Public Sub List_menu_enables_rename_delete_move_properties_and_copy_for_a_data_source()
        Dim root As String = Servers.Folder(A)
        ' A data source rather than a report, so the commands it supports can be told apart from
        ' the report-only preview.
        A.ws.CreateDataSource("Ds", root, False, New DataSourceDefinition With {.ConnectString = "Data Source=db", .Extension = "SQL"}, Nothing)
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        ' An opening with nothing selected switches every command off.
        [Select](e)
        ' Opening the menu once with nothing selected means the second opening has to switch each
        ' command back on.
        Click(e, "Item_ContextMenu")
        [Select](e, "Ds")
        Click(e, "Item_ContextMenu")
        Assert.All({"lvUmbenennen", "lvLoeschen", "lvVerschieben", "lvEigenschaften", "lvKopieren"}, Sub(n) Assert.True(CType(Member(e, n), ToolStripItem).Enabled, n))
        ' Preview stays off for a data source.
        Assert.False(CType(Member(e, "lvPreview"), ToolStripItem).Enabled)
    End Sub

    <Fact>
    Public Sub Tree_delete_refuses_server_node_and_deletes_folder_after_confirmation()
        Dim root As String = Servers.Folder(A)
        Dim gone As String = Servers.Folder(A, root, "Gone")
        Servers.Report(A, gone, "Inside")
        Dim e As frmExplorer = Explorer()
        ' The server node is tried first; its delete is refused with a single message and the test
        ' folder stays.
        Tree(e).SelectedNode = Tree(e).Nodes(0)
        Using d As New Dialogs
            d.Msg(DialogResult.OK)
            Click(e, "tvLoeschen_Click")
            d.Verify()
            Assert.Contains("kann nicht gelöscht werden", d.Seen.Single())
        End Using
        Assert.NotNull(Servers.Item(A, root))
        ' Gone holds a report, so the Yes answer has to remove a folder that is not empty.
        Open(e, gone)
        Using d As New Dialogs
            d.Msg(DialogResult.Yes)
            Click(e, "tvLoeschen_Click")
            d.Verify()
        End Using
        Assert.Empty(A.ws.ListChildren(root, False))
        ' Tree nodes are keyed by catalog path, so finding none means the node left the tree too.
        Assert.Empty(Tree(e).Nodes.Find(gone, True))
    End Sub

    <Fact>
    Public Sub Tree_folder_moves_through_dialog_and_by_dragging_onto_folder()
        Dim root As String = Servers.Folder(A)
        Dim one As String = Servers.Folder(A, root, "One")
        Dim two As String = Servers.Folder(A, root, "Two")
        Servers.Folder(A, root, "Three")
        Dim e As frmExplorer = Explorer()
        Open(e, one)
        Using d As New Dialogs
            ' One moves into Two through the dialog first.
            d.On("frmMove", MoveTo(two))
            Click(e, "tvVerschieben_Click")
            d.Verify()
        End Using
        Assert.NotNull(Servers.Item(A, two & "/One"))

        ' Two now holds One, so dragging it carries One along.
        Dim dragged As TreeNode = Tree(e).Nodes.Find(two, True).Single()
        ' The selected node plays the node under the pointer that DragOver would have selected,
        ' here Three.
        Tree(e).SelectedNode = Tree(e).Nodes.Find(root & "/Three", True).Single()
        Using d As New Dialogs
            d.Msg(DialogResult.OK)
            Invoke(e, "tvReportServer_DragDrop", Tree(e), New DragEventArgs(New DataObject(dragged), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
            d.Verify()
        End Using
        ' Both levels arrive under Three.
        Assert.NotNull(Servers.Item(A, root & "/Three/Two/One"))
    End Sub

    <Fact>
    Public Sub Dragging_folder_onto_server_node_moves_it_to_root_and_onto_empty_space_moves_nothing()
        Dim root As String = Servers.Folder(A)
        Dim moved As String = Servers.Folder(A, root, "DragRoot")
        Dim e As frmExplorer = Explorer()
        Dim dragged As TreeNode = Tree(e).Nodes.Find(moved, True).Single()
        ' The same drop runs twice, first with nothing selected, then with the server node
        ' selected.
        Dim drop = Sub() Invoke(e, "tvReportServer_DragDrop", Tree(e), New DragEventArgs(New DataObject(dragged), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
        ' Over empty space DragOver leaves no node selected.
        Tree(e).SelectedNode = Nothing
        ' No answer is set up for this drop, and the folder stays where it was.
        Using d As New Dialogs
            drop()
            d.Verify()
        End Using
        Assert.NotNull(Servers.Item(A, moved))
        Tree(e).SelectedNode = Tree(e).Nodes(0)
        Using d As New Dialogs
            d.Msg(DialogResult.OK)
            drop()
            d.Verify()
        End Using
        ' Dropping on the server node moves the folder to the top of the catalog, out of the test
        ' folder.
        Assert.NotNull(Servers.Item(A, "/DragRoot"))
    End Sub

    <Fact>
    Public Sub Copy_of_list_item_to_server_root()
        Dim root As String = Servers.Folder(A)
        Servers.Report(A, root, "ToRoot")
        Dim e As frmExplorer = Explorer()
        Open(e, root)
        [Select](e, "ToRoot")
        Using d As New Dialogs
            ' The target is the root "/", so the name has to be joined as "/ToRoot" with no double
            ' slash.
            d.On("frmMove", MoveTo("/"))
            Click(e, "lvKopieren_Click")
            d.Verify()
        End Using
        Assert.Equal(ItemTypeEnum.Report, Servers.Item(A, "/ToRoot").Type)
    End Sub
End Class
