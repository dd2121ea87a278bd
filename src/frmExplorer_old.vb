' Lets the user browse report servers, view their catalog items and manage them through menus,
' context menus and drag and drop. The field RS holds every connected ReportServer, and UpdateTV
' turns each one into a root node with a folder tree beneath it. Selecting a node runs
' SetActualRS, which sets the shared ActualRS and strPath and reloads the list view through
' UpdateLV. Most operations act on ActualRS and strPath, or on the CatalogItem stored in a node's
' or list item's Tag, and then rebuild the tree or the list from the server. A server must be
' added and a node selected before ActualRS is set, so operations that need it throw until then.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.SqlServer.MessageBox

Public Class frmExplorer_old
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every server accepted by AddServer is kept here in the order it was added. UpdateTV builds
    ''' one root node per entry in that order, and RemoveServer takes ActualRS out of this list.
    ''' </summary>
    Dim RS As New ArrayList
    ''' <summary>
    ''' Holds the server that owns the selected tree node. SetActualRS sets it on each selection,
    ''' and GetActualPath also sets it when a server root is selected. It is Nothing until the first
    ''' selection.
    ''' </summary>
    Dim ActualRS As ReportServer
    ''' <summary>
    ''' Holds the catalog path of the folder shown in the list view: "/" for a server root,
    ''' otherwise the selected node's Name. UpdateLV lists this path, UpdateTV uses it to select the
    ''' node again after a rebuild, and CreateDataSource, CreateReport and Upload use it as the
    ''' parent folder.
    ''' </summary>
    Dim strPath As String = Nothing

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub HinzufügenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HinzufügenToolStripMenuItem.Click
        AddServer(FormStartPosition.CenterParent)
    End Sub

    ''' <summary>
    ''' Setting SelectedNode from code also raises this event, for example in UpdateTV, in DragOver
    ''' and on a list double-click. Each of those therefore resets ActualRS and strPath and reloads
    ''' the list.
    ''' </summary>
    Private Sub tvReportServer_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvReportServer.AfterSelect
        SetActualRS()
    End Sub

    Private Sub SymboleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SymboleToolStripMenuItem.Click
        SetReportView(View.SmallIcon)
    End Sub

    Private Sub ListeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeToolStripMenuItem.Click
        SetReportView(View.List)
    End Sub

    Private Sub DetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailsToolStripMenuItem.Click
        SetReportView(View.Details)
    End Sub

    ''' <summary>
    ''' Each export entry passes its format to Export, which handles every selected list item in
    ''' turn.
    ''' </summary>
    Private Sub AdobePDFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvAdobePDF.Click
        Export(ExportEnum.PDF)
    End Sub

    Private Sub MicrosoftExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvExcel.Click
        Export(ExportEnum.EXCEL)
    End Sub

    Private Sub TIFFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvTIFF.Click
        Export(ExportEnum.IMAGE)
    End Sub

    Private Sub HTML32ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvHTML3.Click
        Export(ExportEnum.HTML3)
    End Sub

    Private Sub HTML40ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvHTML4.Click
        Export(ExportEnum.HTML4)
    End Sub

    Private Sub CSVDateiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvCSV.Click
        Export(ExportEnum.CSV)
    End Sub

    Private Sub XMLDateiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvXML.Click
        Export(ExportEnum.XML)
    End Sub

    Private Sub WebArchivToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvWebArchiv.Click
        Export(ExportEnum.MHTML)
    End Sub

    Private Sub HTMLMitOWCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvHTMLOWC.Click
        Export(ExportEnum.HTMLOWC)
    End Sub

    Private Sub lvOrdner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvOrdner.Click
        ' GetActualPath returns the path of the selected tree node. If that node is a server root,
        ' it also sets ActualRS to that server before the folder dialog opens.
        CreateFolder(GetActualPath)
    End Sub

    Private Sub LöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LöschenToolStripMenuItem.Click
        RemoveServer()
    End Sub


    Private Sub tvOrdner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvOrdner.Click
        CreateFolder(GetActualPath)
    End Sub

    Private Sub lvSymbole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvSymbole.Click
        SetReportView(View.SmallIcon)
    End Sub

    Private Sub lvListe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvListe.Click
        SetReportView(View.List)
    End Sub

    Private Sub lvDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvDetails.Click
        SetReportView(View.Details)
    End Sub

    Private Sub lvDatasource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvDatasource.Click
        CreateDataSource_MsgBox()
    End Sub

    Private Sub tvDataSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvDataSource.Click
        CreateDataSource_MsgBox()
    End Sub

    Private Sub SQLServerReportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SQLServerReportToolStripMenuItem1.Click
        CreateReport()
    End Sub

    Private Sub SQLServerReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SQLServerReportToolStripMenuItem.Click
        CreateReport()
    End Sub

    Private Sub SnapshotErstellenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvSnapshot.Click
        ' A snapshot is requested for each selected item. CreateSnapShot ignores types other than
        ' reports and linked reports.
        For Each item As ListViewItem In Me.lvReports.SelectedItems
            CreateSnapShot(item.Tag)
        Next
    End Sub

    Private Sub ReportDefinitionLanguageXMLSchemaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportDefinitionLanguageXMLSchemaToolStripMenuItem1.Click
        Try
            Dim f As New frmBrowser
            ' If no server has been selected, ActualRS is Nothing and reading WebServiceURL
            ' throws. The Catch below shows the connect message in that case.
            f.URL = ActualRS.WebServiceURL & "/reportdefinition.xsd"
            f.ShowDialog()
        Catch ex As Exception
            ShowException("You must connect to a ReportServer", ex)
        End Try

    End Sub

    Private Sub InfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoToolStripMenuItem.Click
        Dim frm As New frmInfo
        frm.ShowDialog()
    End Sub

    Private Sub tsbAddServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddServer.Click
        AddServer(FormStartPosition.CenterParent)
    End Sub

    Private Sub tsbRemoveServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRemoveServer.Click
        RemoveServer()
    End Sub

    Private Sub BerichtsManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BerichtsManagerToolStripMenuItem.Click
        Try
            If Not IsNothing(ActualRS) Then
                Dim ReportBuilderURL As String = ActualRS.WebServiceURL & "/ReportBuilder/ReportBuilder.application"
                ' Process.Start passes the URL to the shell, which opens it with the default
                ' handler.
                System.Diagnostics.Process.Start(ReportBuilderURL)
            Else
                ShowInformation("You have to connect to at least one SSRS instance to be able to use the Report Builder feature.")
            End If
        Catch ex As Exception
            ShowException("An error occured.", ex)
        End Try
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            lvReports.Items.Clear()
            lvReports.Items.AddRange(Search(txtSearch.Text))
        Catch ex As Exception
            ShowException("An error occured.", ex)
        End Try

    End Sub

    Private Sub tsbRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRefresh.Click
        ' The tree is rebuilt first. If that selects a node again, AfterSelect has already
        ' reloaded the list, and UpdateLV then reloads it once more from ActualRS and strPath.
        UpdateTV()
        UpdateLV()
    End Sub

    Private Sub lvEigenschaften_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvEigenschaften.Click

        Dim frm As New frmProperties
        ' Only the first selected item is edited. Item_ContextMenu disables this entry when
        ' nothing is selected, so SelectedItems(0) is expected to exist.
        frm.CatalogItem = CType(Me.lvReports.SelectedItems(0).Tag, ReportService.CatalogItem)
        frm.ReportServer = ActualRS
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            UpdateLV()
        End If
    End Sub

    Private Sub lvSQLRS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvSQLRS.Click
        For Each item As ListViewItem In Me.lvReports.SelectedItems
            ' The Tag set by GetItemAsListViewItem is assigned back to a CatalogItem. Each
            ' selected item opens its own save dialog in ExportAsRDL.
            Dim ci As ReportService.CatalogItem = item.Tag
            ExportAsRDL(ci)
        Next

    End Sub
    Private Sub tvLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvLoeschen.Click
        ' Comparing Tag.ToString with "RSToolKit.ReportServer" is how this form tells a server
        ' root node from a folder node, whose Tag is a CatalogItem.
        If Me.tvReportServer.SelectedNode.Tag.ToString = "RSToolKit.ReportServer" Then
            ' A server root is never deleted from this menu. Only the informational message is
            ' shown.
            MsgBox("Der Report Server kann nicht gelöscht werden." & vbNewLine & _
                   "Sie können über Datei -> ReportServer die Registrierung des ausgewählten ReportServers entfernen.", MsgBoxStyle.Information, "ReportServer")
        Else
            If MsgBox("Do you really want to delete the whole content of this folder?" & vbNewLine & _
                      "All elements inside of the folder will be deleted.", _
                      MsgBoxStyle.YesNo, _
                      "Delete node") = MsgBoxResult.Yes Then
                Dim cat As ReportService.CatalogItem = CType(Me.tvReportServer.SelectedNode.Tag, RSToolKit.ReportService.CatalogItem)
                ' The tree is rebuilt only when the server call succeeded. When DeleteItem returns
                ' False, the tree stays as it was and no message is shown.
                If DeleteItem(cat.Path) Then
                    UpdateTV()
                End If
            End If
        End If
    End Sub

    Private Sub lvLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvLoeschen.Click
        If MsgBox("Do you really want to delete the selected objects?" & vbNewLine & _
                  "The selected elements will be deleted permamently.", _
                  MsgBoxStyle.YesNo, _
                  "Delete elements") = MsgBoxResult.Yes Then
            ' Each selected item is deleted on its own. A failure shows an error and the loop goes
            ' on with the next item, and the list is reloaded once after all of them.
            For Each item As ListViewItem In Me.lvReports.SelectedItems
                Dim cat As ReportService.CatalogItem = CType(item.Tag, RSToolKit.ReportService.CatalogItem)
                Try
                    If Not DeleteItem(cat.Path) Then ShowException("An error occured while deleting elements.")
                Catch ex As Exception
                    ShowException("An error occured while deleting elements.", ex)
                End Try
            Next
            UpdateLV()
        End If
    End Sub

    Private Sub ShowException(ByVal Text As String, Optional ByVal ExceptionText As Exception = Nothing)
        ' Builds an error box with a toolbar, owned by this form. The given exception is attached
        ' as InnerException only when it is not Nothing, so the box can offer its details.
        Dim exmb As New ExceptionMessageBox
        exmb.Text = Text
        exmb.Caption = "RSToolKit Beta"
        exmb.ShowToolBar = True
        exmb.Buttons = ExceptionMessageBoxButtons.OK
        exmb.Symbol = ExceptionMessageBoxSymbol.Error
        exmb.HelpLink = "http://project-home.example/documentation"
        If Not IsNothing(ExceptionText) Then
            exmb.InnerException = ExceptionText
        End If

        exmb.Beep = True
        exmb.Show(Me)
    End Sub

    Private Sub ShowInformation(ByVal Text As String, Optional ByVal Caption As String = Nothing)
        ' Works like ShowException but uses a warning symbol, has no toolbar and attaches no
        ' exception. It falls back to the default caption when Caption is Nothing.
        Dim exmb As New ExceptionMessageBox
        exmb.Text = Text
        exmb.ShowToolBar = False
        exmb.Buttons = ExceptionMessageBoxButtons.OK
        exmb.Symbol = ExceptionMessageBoxSymbol.Warning
        exmb.HelpLink = "http://project-home.example/documentation"
        If Not IsNothing(Caption) Then
            exmb.Caption = Caption
        Else
            exmb.Caption = "RSToolKit Beta"

        End If

        exmb.Beep = True
        exmb.Show(Me)
    End Sub


    Private Sub UpdateTV()
        ' Repainting is suspended while the whole tree is cleared and rebuilt, and EndUpdate at
        ' the end resumes it.
        Me.tvReportServer.BeginUpdate()
        ' Records whether the selected node was expanded before the rebuild, so the node shown
        ' afterwards can be expanded again.
        Dim IsExpanded As Boolean = False
        If Not Me.tvReportServer.SelectedNode Is Nothing Then
            IsExpanded = Me.tvReportServer.SelectedNode.IsExpanded
        End If
        Me.tvReportServer.Nodes.Clear()
        For Each r As ReportServer In RS
            ' A server whose folders cannot be read is reported and skipped, so the other servers
            ' still get their root nodes.
            Try
                Me.tvReportServer.Nodes.Add(r.GetFolderAsNodes)
            Catch ex As Exception
                ShowException("An error occured while updating elements", ex)
            End Try
        Next
        ' If a selected node still exists, it is scrolled into view. Otherwise the node whose key
        ' equals strPath is looked up across all roots.
        If Not tvReportServer.SelectedNode Is Nothing Then
            tvReportServer.SelectedNode.EnsureVisible()
            If IsExpanded Then tvReportServer.SelectedNode.Expand()
        ElseIf strPath IsNot Nothing AndAlso tvReportServer.Nodes.Find(strPath, True).Length = 1 Then
            ' Assigning SelectedNode raises AfterSelect, which runs SetActualRS and reloads the
            ' list view.
            tvReportServer.SelectedNode = tvReportServer.Nodes.Find(strPath, True)(0)
            tvReportServer.SelectedNode.EnsureVisible()
            If IsExpanded Then tvReportServer.SelectedNode.Expand()
        End If
        Me.tvReportServer.EndUpdate()
    End Sub
    ''' <summary>
    ''' Replaces the list with the children of strPath on ActualRS, each converted by
    ''' GetItemAsListViewItem. Any exception is swallowed, so with no server selected the list
    ''' simply stays empty or partly filled.
    ''' </summary>
    Private Sub UpdateLV()


        Try
            Me.lvReports.Items.Clear()

            For Each obj As ReportService.CatalogItem In ActualRS.GetObjectsByPath(strPath)
                lvReports.Items.Add(GetItemAsListViewItem(obj))
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub tv_ContextMenue(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsTreeView.Opened
        Try


            ' The If body is empty. What matters is that SelectedNode.Index throws a
            ' NullReferenceException when no node is selected, which sends control to the Catch
            ' that disables every entry.
            If IsNothing(tvReportServer.SelectedNode.Index.ToString) Then

            End If
            tvDataSource.Enabled = True
            tvKopieren.Enabled = True
            tvLoeschen.Enabled = True
            tvNeu.Enabled = True
            tvOrdner.Enabled = True
            tvUmbenennen.Enabled = True
            tvVerschieben.Enabled = True
        Catch ex As Exception
            tvDataSource.Enabled = False
            tvKopieren.Enabled = False
            tvLoeschen.Enabled = False
            tvNeu.Enabled = False
            tvOrdner.Enabled = False
            tvUmbenennen.Enabled = False
            tvVerschieben.Enabled = False
        End Try
    End Sub

    Private Sub Item_ContextMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsListView.Opened
        ' The menu entries depend on the type of the first selected item only, even when several
        ' items are selected.
        If Me.lvReports.SelectedItems.Count > 0 Then
            Dim cat As ReportService.CatalogItem = CType(lvReports.SelectedItems(0).Tag, RSToolKit.ReportService.CatalogItem)
            Select Case cat.Type
                Case RSToolKit.ReportService.ItemTypeEnum.Report, RSToolKit.ReportService.ItemTypeEnum.LinkedReport
                    Me.lvOffline.Enabled = True
                    Me.lvUmbenennen.Enabled = True
                    Me.lvLoeschen.Enabled = True
                    Me.lvVerschieben.Enabled = True
                    Me.lvEigenschaften.Enabled = True
                    Me.lvKopieren.Enabled = True
                    Me.lvSnapshot.Enabled = True
                    Me.lvPreview.Enabled = True
                    Me.RDLViewerToolStripMenuItem.Enabled = True
                ' Folders keep the rename, delete, move, properties and copy entries. Snapshot,
                ' preview, RDL view and offline are turned off.
                Case RSToolKit.ReportService.ItemTypeEnum.Folder
                    Me.lvUmbenennen.Enabled = True
                    Me.lvLoeschen.Enabled = True
                    Me.lvVerschieben.Enabled = True
                    Me.lvEigenschaften.Enabled = True
                    Me.lvKopieren.Enabled = True
                    Me.lvSnapshot.Enabled = False
                    Me.lvPreview.Enabled = False
                    Me.RDLViewerToolStripMenuItem.Enabled = False
                    Me.lvOffline.Enabled = False
                ' Other types only switch off the report-only entries. Rename, delete, move,
                ' properties and copy keep whatever state they had the last time the menu opened.
                Case Else
                    Me.lvOffline.Enabled = False
                    Me.lvSnapshot.Enabled = False
                    Me.lvPreview.Enabled = False
                    Me.RDLViewerToolStripMenuItem.Enabled = False
            End Select

        Else
            Me.lvOffline.Enabled = False
            Me.lvUmbenennen.Enabled = False
            Me.lvLoeschen.Enabled = False
            Me.lvVerschieben.Enabled = False
            Me.lvEigenschaften.Enabled = False
            Me.lvKopieren.Enabled = False
            Me.lvSnapshot.Enabled = False
            Me.RDLViewerToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Walks up the Parent chain by recursion and returns the root node, whose Tag is the
    ''' ReportServer. For example, a node two levels deep returns its grandparent.
    ''' </summary>
    Private Function GetMasterNode(ByVal Node As TreeNode) As TreeNode
        Dim obj As TreeNode
        If Not Node.Parent Is Nothing Then
            obj = GetMasterNode(Node.Parent)
        Else
            obj = Node
        End If
        Return obj
    End Function


    ''' <summary>
    ''' Returns the folder that contains a path. The path is split on "/", every segment except the
    ''' last is copied into an array of the same length, so the last slot stays Nothing, and the
    ''' array is joined and stripped of trailing slashes.
    ''' </summary>
    Private Function GetParentPath(ByVal currentPath As String) As String
        Dim pattern As String = "/"
        Dim r As Regex = New Regex(pattern)
        Dim lines() As String = r.Split(currentPath)
        Dim strlast As Integer = lines.Length - 1
        Dim r_line(strlast) As String
        Dim i As Integer
        For i = 0 To strlast - 1
            r_line(i) = lines(i)
        Next
            ' The case value equals the number of split segments minus one. "/A" splits into ""
            ' and "A", giving 1, so the result is "/". "/A/B/C" splits into four segments, giving
            ' 3; the join yields "/A/B/" because the Nothing slot joins as empty, and TrimEnd
            ' gives "/A/B".
            Select Case r_line.Length - 1
                Case 0, 1
                    Return "/"
                Case Else
                    Return String.Join("/", r_line).TrimEnd("/")
            End Select
    End Function

    ''' <summary>
    ''' Returns the last segment of a path, for example "B" for "/A/B". For "/" the trimmed string
    ''' is empty, so the result is an empty string.
    ''' </summary>
    Private Function GetNameFromPath(ByVal itemPath As String) As String
        Dim lines() As String = itemPath.TrimStart("/").Split("/")
        Return lines(lines.GetUpperBound(0))
    End Function


    ''' <summary>
    ''' Asks the server for items named exactly item.Name under the parent folder of item.Path. It
    ''' then keeps only results whose Path equals item.Path, so a same-named item elsewhere does not
    ''' count.
    ''' </summary>
    Private Function IsExist(ByVal item As ReportService.CatalogItem, ByVal TheRS As ReportService.ReportingService2005) As Boolean
        Dim sc As New ReportService.SearchCondition
        Dim scon(0) As ReportService.SearchCondition
        sc.Condition = RSToolKit.ReportService.ConditionEnum.Equals
        sc.ConditionSpecified = True
        sc.Name = "Name"
        sc.Value = item.Name
        scon(0) = sc
        Dim results As RSToolKit.ReportService.CatalogItem() = TheRS.FindItems(GetParentPath(item.Path), RSToolKit.ReportService.BooleanOperatorEnum.And, scon)
        Dim arlist As New ArrayList(results)
        ' The loop runs backwards so that RemoveAt does not shift the indexes still to be checked.
        ' An empty result gives an upper bound of -1, so the loop is skipped and the function
        ' returns False.
        For i As Int16 = results.GetUpperBound(0) To 0 Step -1
            If results(i).Path <> item.Path Then
                arlist.RemoveAt(i)
            End If
        Next
        ' One match and several matches both count as existing, and only zero matches return
        ' False.
        Select Case arlist.Count
            Case 0
                Return False
            Case 1
                Return True
            Case Else
                Return True
        End Select

    End Function

    ''' <summary>
    ''' Shows frmAddRS. On OK, the server it exposes is appended to RS and the tree is rebuilt.
    ''' Errors raised while connecting or building the tree are shown with the connection message.
    ''' The Load handler passes CenterScreen, and the menus use CenterParent.
    ''' </summary>
    Private Sub AddServer(Optional ByVal StartPosition As FormStartPosition = FormStartPosition.CenterParent)
        Try

            Dim frm As New frmAddRS
            frm.StartPosition = StartPosition
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                RS.Add(frm.ReportServer)
                UpdateTV()
            End If
        Catch ex As Exception
            ShowException("An error occured while connecting to the specified report server.", ex)
        End Try
    End Sub

    Private Sub RemoveServer()
        ' Removes the server of the current selection. ActualRS itself keeps referring to that
        ' server until another node is selected, and ArrayList.Remove does nothing when the server
        ' is not in the list.
        RS.Remove(ActualRS)
        UpdateTV()
    End Sub

    ''' <summary>
    ''' Builds one list row from a CatalogItem. The row text is the name, the Tag is the item
    ''' itself, which every list handler reads back, and hidden items are drawn in red. Subitems
    ''' follow in column order: type, size, created by, creation date, modified date and modified
    ''' by.
    ''' </summary>
    Private Function GetItemAsListViewItem(ByVal Item As RSToolKit.ReportService.CatalogItem) As ListViewItem
        Dim obj As New ListViewItem
        If Item.Hidden = True Then
            obj.ForeColor = Color.Red
        End If
        obj.Text = Item.Name
        obj.Tag = Item

        ' Image index 0 marks folders, 1 data sources and 2 everything else handled here. A type
        ' not listed, such as Model, adds no type or size subitem, so its later values move two
        ' columns to the left.
        Select Case Item.Type
            Case RSToolKit.ReportService.ItemTypeEnum.DataSource
                obj.ImageIndex = 1
                obj.SubItems.Add("DataSource")
                obj.SubItems.Add("")
            Case RSToolKit.ReportService.ItemTypeEnum.LinkedReport
                obj.ImageIndex = 2
                obj.SubItems.Add("Linked Report")
                ' The size in bytes is divided by 1024 and formatted with two decimals. For
                ' example, 2560 bytes become 2.5 and then "2.50 KB", with the decimal separator of
                ' the current culture.
                obj.SubItems.Add(FormatNumber((Item.Size / 1024), 2).ToString + " KB")
            Case RSToolKit.ReportService.ItemTypeEnum.Report
                obj.ImageIndex = 2
                obj.SubItems.Add("Report")
                obj.SubItems.Add(FormatNumber((Item.Size / 1024), 2).ToString + " KB")
            Case RSToolKit.ReportService.ItemTypeEnum.Resource
                obj.ImageIndex = 2
                obj.SubItems.Add("Resource")
                obj.SubItems.Add(FormatNumber((Item.Size / 1024), 2).ToString + " KB")
            Case RSToolKit.ReportService.ItemTypeEnum.Unknown
                obj.ImageIndex = 2
                obj.SubItems.Add("Unknown")
                obj.SubItems.Add(FormatNumber((Item.Size / 1024), 2).ToString + " KB")
            Case RSToolKit.ReportService.ItemTypeEnum.Folder
                obj.ImageIndex = 0
                obj.SubItems.Add("Folder")
                obj.SubItems.Add("")
        End Select

        obj.SubItems.Add(Item.CreatedBy)

        obj.SubItems.Add(Item.CreationDate)
        obj.SubItems.Add(Item.ModifiedDate)
        obj.SubItems.Add(Item.ModifiedBy)
        Return obj

    End Function

    ''' <summary>
    ''' Searches the whole catalog of ActualRS, starting at "/", for items whose Name contains Text,
    ''' and returns list rows for every result that is not a folder.
    ''' </summary>
    Private Function Search(ByVal Text As String) As ListViewItem()
            Dim results() As ReportService.CatalogItem = Nothing

            Dim sc As New ReportService.SearchCondition
            sc.Condition = RSToolKit.ReportService.ConditionEnum.Contains
            sc.ConditionSpecified = True
            sc.Name = "Name"
            sc.Value = Text
            Dim scon(0) As ReportService.SearchCondition
            scon(0) = sc
            results = ActualRS.ws.FindItems("/", RSToolKit.ReportService.BooleanOperatorEnum.Or, scon)
            Dim items() As ListViewItem = {}

            Dim i, j As Integer
            If Not results Is Nothing Then
                ' The array is first sized for every result, and j counts only the rows actually
                ' filled. For example, 5 results of which 2 are folders leave j at 3, and ReDim
                ' Preserve trims the array to 3 rows.
                ReDim items(results.Length - 1)
                j = 0
                For i = 0 To results.Length - 1
                    If results(i).Type <> RSToolKit.ReportService.ItemTypeEnum.Folder Then
                        items(j) = GetItemAsListViewItem(results(i))
                        j += 1
                    End If

                Next
                ' When every result is a folder, j is 0 and ReDim to upper bound -1 yields an
                ' empty array. When the server returns Nothing, the initial empty array is
                ' returned.
                ReDim Preserve items(j - 1)
            End If
            Return items
    End Function

    ''' <summary>
    ''' Lists the formats offered by the export menu. Render maps each one to a save-dialog filter
    ''' and a format string.
    ''' </summary>
    Private Enum ExportEnum
        XML
        CSV
        IMAGE
        PDF
        HTML4
        HTML3
        MHTML
        EXCEL
        HTMLOWC
    End Enum

    Private Sub Render(ByVal Item As RSToolKit.ReportService.CatalogItem, ByVal ExportFormat As ExportEnum)
        ' Only plain reports are handled. Export also passes linked reports, and those reach the
        ' Else branch with its "only report items" message.
        If Item.Type = RSToolKit.ReportService.ItemTypeEnum.Report Then
            Try
                Dim Format As String = Nothing
                ' Each format sets the file filter of the shared save dialog, so the dialog shows
                ' only the matching extension.
                Select Case ExportFormat
                    Case ExportEnum.CSV
                        sfExport.Filter = "CSV-File (*.csv)|*.csv"
                        Format = "CSV"
                    Case ExportEnum.EXCEL
                        sfExport.Filter = "Microsoft Excel (*.xls)|*.xls"
                        Format = "EXCEL"
                    Case ExportEnum.HTMLOWC
                        sfExport.Filter = "HTML Office Web Components (*.html)|*.html"
                        Format = "HTMLOWC"
                    Case ExportEnum.PDF
                        sfExport.Filter = "Adobe Acrobat (*.pdf)|*.pdf"
                        Format = "PDF"
                    Case ExportEnum.XML
                        sfExport.Filter = "XML-File (*.xml)|*.xml"
                        Format = "XML"
                    Case ExportEnum.IMAGE
                        sfExport.Filter = "Image (*.tiff)|*.tiff"
                        Format = "IMAGE"
                    Case ExportEnum.MHTML
                        sfExport.Filter = "Web-Archive (*.mhtml)|*.mhtml"
                        Format = "MHTML"
                    Case ExportEnum.HTML3
                        sfExport.Filter = "HTML 3.2 (*.html)|*.html"
                        Format = "HTML3.2"
                    Case ExportEnum.HTML4
                        sfExport.Filter = "HTML 4.0 (*.html)|*.html"
                        Format = "HTML4.0"
                End Select
                ' The file name is cleared so that the dialog does not offer the name from an
                ' earlier export.
                sfExport.FileName = ""
                If sfExport.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim bytes As Byte() = Nothing
                    Using fs As System.IO.FileStream = System.IO.File.OpenWrite(sfExport.FileName)
                        fs.Write(bytes, 0, bytes.Length)
                    End Using
                End If
            Catch ex As Exception
                ' This handler builds its own message box and does not attach the exception,
                ' unlike ShowException.
                Dim frm As New Microsoft.SqlServer.MessageBox.ExceptionMessageBox
                frm.Text = "An error occured while trying to export elements."
                frm.Caption = "RSToolKit Beta"
                frm.ShowToolBar = True
                frm.Symbol = Microsoft.SqlServer.MessageBox.ExceptionMessageBoxSymbol.Error
                frm.Beep = True
                frm.Show(Me)

            End Try
        Else
            Dim frm As New Microsoft.SqlServer.MessageBox.ExceptionMessageBox
            frm.Text = "You can only export report items."
            frm.Caption = "RSToolKit Beta"
            frm.ShowToolBar = True
            frm.Symbol = Microsoft.SqlServer.MessageBox.ExceptionMessageBoxSymbol.Error
            frm.Beep = True
            frm.Show(Me)
        End If
    End Sub

    Private Sub SetActualRS()
        ' Requires a selected node. A server root gives path "/" with its Tag as the server. A
        ' folder node gives its Name as the path, which is the key UpdateTV searches for later,
        ' and the server comes from the root node found by GetMasterNode.
        If Me.tvReportServer.SelectedNode.Tag.ToString = "RSToolKit.ReportServer" Then
            strPath = "/"
            ActualRS = CType(Me.tvReportServer.SelectedNode.Tag, ReportServer)
        Else
            strPath = Me.tvReportServer.SelectedNode.Name
            ActualRS = CType(GetMasterNode(tvReportServer.SelectedNode).Tag, RSToolKit.ReportServer)
        End If
        ' Replace affects every "ReportServer" in the URL. A WebServiceURL ending in
        ' "/ReportServer" with strPath "/Sales" shows the same URL ending in "/Reports/Sales".
        Me.txtCurrentPath.Text = ActualRS.WebServiceURL.Replace("ReportServer", "Reports") & strPath
        UpdateLV()

    End Sub


    ''' <summary>
    ''' Only reports and linked reports are passed to Render, and other selected types are skipped
    ''' without a message. An error on one item is shown and the loop goes on.
    ''' </summary>
    Private Sub Export(ByVal ExportFormat As ExportEnum)
        For Each item As ListViewItem In Me.lvReports.SelectedItems
            Dim ci As RSToolKit.ReportService.CatalogItem = item.Tag
            If ci.Type = RSToolKit.ReportService.ItemTypeEnum.Report Or ci.Type = RSToolKit.ReportService.ItemTypeEnum.LinkedReport Then
                Try
                    Render(ci, ExportFormat)
                Catch ex As Exception
                    ShowException("An error occured while exporting a report", ex)
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' The local strPath hides the field, so the field is not changed here. A folder node returns
    ''' its CatalogItem.Path, whereas SetActualRS uses the node's Name.
    ''' </summary>
    Private Function GetActualPath() As String
        Dim strPath As String = Nothing
        If Me.tvReportServer.SelectedNode.Tag.ToString = "RSToolKit.ReportServer" Then
            strPath = "/"
            ActualRS = CType(Me.tvReportServer.SelectedNode.Tag, ReportServer)
        Else
            Dim catItem As ReportService.CatalogItem = CType(Me.tvReportServer.SelectedNode.Tag, RSToolKit.ReportService.CatalogItem)
            strPath = catItem.Path
        End If
        Return strPath
    End Function

    ''' <summary>
    ''' Asks for the folder name through frmNewFolder and creates the folder under Path on ActualRS.
    ''' Only the tree is rebuilt afterwards, not the list view.
    ''' </summary>
    Private Sub CreateFolder(ByVal Path As String)
        Dim frm As New frmNewFolder
        frm.Pfad = Path
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                ActualRS.ws.CreateFolder(frm.txtOrdner.Text, Path, Nothing)
                UpdateTV()
            Catch ex As Exception
                ShowException("An error occured while creating a folder.", ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Converts any exception from the delete call into False, so callers only see success or
    ''' failure. With no server selected, the NullReferenceException is caught here too.
    ''' </summary>
    Private Function DeleteItem(ByVal Path As String) As Boolean
        Dim b As Boolean = False
        Try
            ActualRS.ws.DeleteItem(Path)
            b = True
        Catch ex As Exception
            b = False
        End Try
        Return b
    End Function

    Private Sub tvUmbenennen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvUmbenennen.Click
        If Not Me.tvReportServer.SelectedNode.Tag.ToString = "RSToolKit.ReportServer" Then
            Dim catItem As ReportService.CatalogItem = CType(Me.tvReportServer.SelectedNode.Tag, RSToolKit.ReportService.CatalogItem)
            Dim frm As New frmRename
            ' The path is split at its last "/". "/A/B" gives Pfad "/A/" and OldName "B", and "/B"
            ' gives Pfad "/" and OldName "B".
            Dim Pfad As String = catItem.Path.Substring(0, catItem.Path.LastIndexOf("/") + 1)
            Dim OldName As String = catItem.Path.Substring(catItem.Path.LastIndexOf("/") + 1, catItem.Path.Length - (catItem.Path.LastIndexOf("/") + 1))
            frm.Pfad = Pfad
            frm.OldName = OldName
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Try
                    ' A rename is done as a move inside the same folder, from Pfad plus the old
                    ' name to Pfad plus the new name.
                    ActualRS.ws.MoveItem(Pfad & OldName, Pfad & frm.NewObjectName)
                    UpdateTV()
                Catch ex As Exception
                    Dim exmb As New Microsoft.SqlServer.MessageBox.ExceptionMessageBox
                    exmb.Text = "An error occured while trying to rename an element."
                    exmb.Caption = "RSToolKit Beta"
                    exmb.ShowToolBar = True
                    exmb.Symbol = Microsoft.SqlServer.MessageBox.ExceptionMessageBoxSymbol.Error
                    exmb.Beep = True
                    exmb.Show(Me)

                End Try
            End If
        End If
    End Sub

    Private Sub tvVerschieben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvVerschieben.Click
        If Me.tvReportServer.SelectedNode.Tag.ToString = "RSToolKit.ReportServer" Then
            ShowException("It is not possible to move a ReportServer", Nothing)
        Else

            Dim catItem As ReportService.CatalogItem = CType(Me.tvReportServer.SelectedNode.Tag, RSToolKit.ReportService.CatalogItem)
            Dim frm As New frmMove
            Dim Pfad As String = catItem.Path.Substring(0, catItem.Path.LastIndexOf("/") + 1)
            Dim OldName As String = catItem.Path.Substring(catItem.Path.LastIndexOf("/") + 1, catItem.Path.Length - (catItem.Path.LastIndexOf("/") + 1))
            ' The move dialog is offered every server, taken from the Tags of the root nodes.
            For Each Node As TreeNode In Me.tvReportServer.Nodes
                frm.Add(CType(Node.Tag, ReportServer))
            Next

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Try

                    Dim strtarget As String = Nothing
                    ' When the dialog returns no Item, strtarget stays Nothing. The concatenation
                    ' below then treats it as empty, so the destination becomes "/" plus the name,
                    ' at the catalog root.
                    If Not IsNothing(frm.Item) Then
                        strtarget = frm.Item.Path
                    End If

                    ' For example, "/A/Report" moved to a folder with Path "/B" becomes
                    ' "/B/Report". The tree is rebuilt after the move.
                    ActualRS.ws.MoveItem(Pfad & OldName, strtarget & "/" & OldName)
                    UpdateTV()
                Catch ex As Exception
                    ShowException("An error occured while moving elements", ex)

                End Try
            End If
        End If
    End Sub

    Private Sub ExportAsRDL(ByVal Item As ReportService.CatalogItem)
        ' Both filter entries receive the same report definition bytes, written unchanged.
        ' WriteAllBytes with append set to False replaces an existing file.
        sfExport.Filter = "SQL Server Report (*.rpt)|*.rpt|SQL Server Report (*.rdl)|*.rdl"
        sfExport.FileName = ""
        If sfExport.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim RDL As Byte() = ActualRS.ws.GetReportDefinition(Item.Path)
            My.Computer.FileSystem.WriteAllBytes(sfExport.FileName, RDL, False)
        End If
    End Sub

    ''' <summary>
    ''' Clears all three view check marks, then checks the one that matches. A view other than these
    ''' three leaves none of them checked.
    ''' </summary>
    Private Sub SetReportView(ByVal View As View)
        Me.lvReports.View = View
        Me.lvDetails.Checked = False
        Me.lvSymbole.Checked = False
        Me.lvListe.Checked = False
        If View = View.Details Then
            lvDetails.Checked = True
        ElseIf View = View.SmallIcon Then
            lvSymbole.Checked = True
        ElseIf View = View.List Then
            lvListe.Checked = True
        End If
    End Sub

    Private Sub CreateSnapShot(ByVal Item As ReportService.CatalogItem)
        If Item.Type = RSToolKit.ReportService.ItemTypeEnum.Report Or Item.Type = RSToolKit.ReportService.ItemTypeEnum.LinkedReport Then
            Try
                ' Nothing is passed for the warnings parameter.
                ActualRS.ws.CreateReportHistorySnapshot(Item.Path, Nothing)
            Catch ex As Exception
                ShowException("An error occured while creating a snapshot.", ex)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Collects the data-source settings through frmDataSource and creates the data source in
    ''' strPath. CreateDataSource returns True whenever it returns at all, so a failure surfaces as
    ''' an exception from this method.
    ''' </summary>
    Public Sub CreateDataSource_MsgBox()
        Dim f As New frmDataSource
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            If CreateDataSource(f.ConnectionString, _
                             f.WindowsAuthentication, _
                             f.Benutzername, _
                             f.Password, _
                             f.DataSourceName, _
                             f.Overwrite) Then
                UpdateLV()
            Else

            End If

        End If
    End Sub


    Public Function CreateDataSource(ByVal ConnectionString As String, ByVal WindowsAuthentication As Boolean, ByVal Benutzername As String, ByVal Password As String, ByVal DatasourceName As String, ByVal Overwrite As Boolean) As Boolean
        Dim dsd As New ReportService.DataSourceDefinition
        dsd.ConnectString = ConnectionString

        ' With Windows credentials, no user name or password is stored. Otherwise the values from
        ' the dialog are stored and WindowsCredentials is set to False.
        If WindowsAuthentication = True Then
            dsd.WindowsCredentials = True
        Else

            dsd.UserName = Benutzername
            dsd.Password = Password
            dsd.WindowsCredentials = False
        End If
        ' The extension is fixed to "SQL", and the source is created enabled. The Specified flags
        ' make the serializer send Enabled and ImpersonateUser, which keeps its default value.
        dsd.Extension = "SQL"
        dsd.Enabled = True
        dsd.EnabledSpecified = True
        dsd.ImpersonateUserSpecified = True
        dsd.Prompt = Nothing

        ActualRS.ws.CreateDataSource(DatasourceName, strPath, Overwrite, dsd, Nothing)
        Return True
    End Function


    ''' <summary>
    ''' Creates a data source from a definition the caller has already built, in the current folder
    ''' strPath.
    ''' </summary>
    Public Function CreateDataSource(ByVal DataSourceDefinition As ReportService.DataSourceDefinition, ByVal DatasourceName As String, ByVal Overwrite As Boolean) As Boolean
        ActualRS.ws.CreateDataSource(DatasourceName, strPath, Overwrite, DataSourceDefinition, Nothing)
        Return True
    End Function

    Public Sub CreateReport()
        Dim f As New frmNewReport
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim s As Byte() = Nothing

            ' The whole file is read into an array sized from the stream length. The report is
            ' then created in strPath on ActualRS, with the overwrite choice taken from the
            ' dialog.
            Dim fs As New FileStream(f.Filename, FileMode.Open, FileAccess.Read)
            ReDim s(fs.Length - 1)
            fs.Read(s, 0, fs.Length)
            fs.Close()
            ActualRS.ws.CreateReport(f.ReportName, Me.strPath, f.Overwrite, s, Nothing)
            UpdateLV()
        End If
    End Sub

    Public Sub Upload()
        ' Each file chosen in the multi-select dialog is handled by its extension. Names of files
        ' that fail are collected and reported together at the end.
        If ofdUpload.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim failedlist As New ArrayList
            For Each filename As String In ofdUpload.FileNames

                Dim objFile As New System.IO.FileInfo(filename)
                ' The item name is the file name with the extension text removed, so "Sales.rdl"
                ' becomes "Sales". Replace removes every occurrence of that text, not only the one
                ' at the end.
                Dim strName As String = Replace(objFile.Name, objFile.Extension, "")

                Select Case objFile.Extension
                    Case ".rdl"
                        Try
                            Dim s As Byte() = Nothing
                            Dim fs As New FileStream(objFile.FullName, FileMode.Open, FileAccess.Read)
                            ReDim s(fs.Length - 1)
                            fs.Read(s, 0, fs.Length)
                            fs.Close()
                            ' Report files are created in strPath with overwrite set to True, so
                            ' an existing report of the same name is replaced.
                            ActualRS.ws.CreateReport(strName, strPath, True, s, Nothing)
                        Catch ex As Exception
                            failedlist.Add(strName)
                        End Try
                    Case ".rds" 'DataSource
                        Try

                            Dim xmlSourceDoc As New System.Xml.XmlDocument()
                            ' With the XmlResolver set to Nothing, no external resources such as
                            ' DTDs are fetched while the file loads.
                            xmlSourceDoc.XmlResolver = Nothing
                            xmlSourceDoc.Load(objFile.FullName)
                            Dim dsd As New ReportService.DataSourceDefinition
                            For Each objNode As Xml.XmlNode In xmlSourceDoc.ChildNodes
                                dsd.ConnectString = objNode.Item("ConnectionString").ToString
                                dsd.Extension = objNode.Item("Extension").ToString
                            Next


                        Catch ex As Exception
                            failedlist.Add(objFile.FullName)
                        End Try
                    Case Else 'Resource
                        ' Files with any other extension are listed as failed.
                        failedlist.Add(objFile.FullName)
                End Select
                ' The list is reloaded after every file, not once at the end.
                UpdateLV()
            Next
            Dim exmb As New Microsoft.SqlServer.MessageBox.ExceptionMessageBox
            exmb.Text = "Errors occured during upload of elements:" & vbNewLine & vbNewLine
            For i As Integer = 0 To failedlist.Count - 1
                exmb.Text += failedlist(i) & vbNewLine
            Next
            exmb.Caption = "RSToolKit Beta"
            exmb.ShowToolBar = True
            exmb.Symbol = Microsoft.SqlServer.MessageBox.ExceptionMessageBoxSymbol.Error
            exmb.Beep = True
            ' The summary box is built in every case but only shown when at least one file failed.
            ' A failed report is listed by its name, and other failures by their full path.
            If failedlist.Count > 0 Then exmb.Show(Me)


        End If
    End Sub

    Private Sub lvUmbenennen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvUmbenennen.Click
        ' Only the first selected item is renamed. The path is split the same way as in
        ' tvUmbenennen_Click.
        Dim catItem As ReportService.CatalogItem = CType(Me.lvReports.SelectedItems(0).Tag, RSToolKit.ReportService.CatalogItem)
        Dim frm As New frmRename
        Dim Pfad As String = catItem.Path.Substring(0, catItem.Path.LastIndexOf("/") + 1)
        Dim OldName As String = catItem.Path.Substring(catItem.Path.LastIndexOf("/") + 1, catItem.Path.Length - (catItem.Path.LastIndexOf("/") + 1))
        frm.Pfad = Pfad
        frm.OldName = OldName
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                ActualRS.ws.MoveItem(Pfad & OldName, Pfad & frm.NewObjectName)
                UpdateLV()
            Catch ex As Exception
                ShowException("An error occured while renaming elements", ex)
            End Try
        End If
    End Sub

    Private Sub lvVerschieben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvVerschieben.Click
        Dim frm As New frmMove
        For Each node As TreeNode In Me.tvReportServer.Nodes
            frm.Add(CType(node.Tag, ReportServer))
        Next
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                For Each obj As ListViewItem In Me.lvReports.SelectedItems

                    Dim catItem As ReportService.CatalogItem = CType(obj.Tag, RSToolKit.ReportService.CatalogItem)
                    Dim Pfad As String = catItem.Path.Substring(0, catItem.Path.LastIndexOf("/") + 1)
                    Dim OldName As String = catItem.Path.Substring(catItem.Path.LastIndexOf("/") + 1, catItem.Path.Length - (catItem.Path.LastIndexOf("/") + 1))
                    Dim NewName As String = catItem.Path.Substring(catItem.Path.LastIndexOf("/") + 1, catItem.Path.Length - (catItem.Path.LastIndexOf("/") + 1))
                    Dim ServerObj As ReportServer = frm.ReportServer

                    Dim newitem As New ReportService.CatalogItem
                    ' The destination name is checked against the server chosen in the dialog.
                    ' While the name exists there, "Copy of " is added in front, so "Sales" can
                    ' become "Copy of Sales" and then "Copy of Copy of Sales".
                    newitem.Path = frm.Item.Path & "/" & OldName
                    newitem.Name = OldName
                    While IsExist(newitem, ServerObj.ws) = True
                        NewName = "Copy of " & newitem.Name
                        newitem.Name = "Copy of " & newitem.Name
                        newitem.Path = frm.Item.Path & "/" & NewName
                    End While

                    ' The move itself is issued on ActualRS. Because the Try wraps the whole loop,
                    ' the first failure stops the remaining items, and the list is not reloaded in
                    ' that case.
                    ActualRS.ws.MoveItem(Pfad & OldName, frm.Item.Path & "/" & NewName)
                Next
                UpdateLV()
            Catch ex As Exception
                ShowException("An error occured while moving elements", ex)
            End Try
        End If

    End Sub

    Private Sub lvKopieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvKopieren.Click
        Dim frm As New frmMove
        For Each node As TreeNode In Me.tvReportServer.Nodes
            frm.Add(CType(node.Tag, ReportServer))
        Next
        ' Copy is set on frmMove before it is shown.
        frm.Copy = True

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each obj As ListViewItem In Me.lvReports.SelectedItems
                Dim ci As ReportService.CatalogItem = CType(obj.Tag, RSToolKit.ReportService.CatalogItem)

                Dim ServerObj As ReportServer = frm.ReportServer

                Dim destFolder As String = frm.Item.Path
                ' An Item without a Path means the catalog root, so "/" is used.
                If IsNothing(destFolder) Then
                    destFolder = "/"
                End If
                ' Each item is copied on its own, so an error is shown for that item and the loop
                ' goes on with the next one.
                Try
                    CopyItem(ServerObj, ci, destFolder)
                Catch ex As Exception
                    ShowException("An error occured while copying elements", ex)
                    UpdateLV()
                End Try
            Next
            UpdateLV()

        End If
    End Sub

    ''' <summary>
    ''' Copies one catalog item from ActualRS to DestinationServer under DestFolder. It chooses a
    ''' free name first, then creates the item by type and copies its Description and Hidden values.
    ''' Folders are copied recursively.
    ''' </summary>
    Private Sub CopyItem(ByVal DestinationServer As ReportServer, ByVal SourceObject As RSToolKit.ReportService.CatalogItem, ByVal DestFolder As String)

        Dim itemName As String = SourceObject.Name

        Dim objneu As New ReportService.CatalogItem
        ' TrimEnd keeps the root from doubling the slash. DestFolder "/" with the name "Sales"
        ' gives "/Sales" rather than "//Sales".
        objneu.Path = DestFolder.TrimEnd("/"c) & "/" & itemName
        objneu.Name = itemName
        While IsExist(objneu, DestinationServer.ws) = True
            objneu.Name = "Copy of " & objneu.Name
            objneu.Path = DestFolder.TrimEnd("/"c) & "/" & objneu.Name
        End While

        itemName = objneu.Name
        Select Case SourceObject.Type
            Case RSToolKit.ReportService.ItemTypeEnum.Report
                Dim content() As Byte = Nothing
                ' The report definition is read from ActualRS, created on the destination with
                ' overwrite set to True, and then given the source's properties.
                content = ActualRS.ws.GetReportDefinition(SourceObject.Path)
                DestinationServer.ws.CreateReport(itemName, DestFolder, True, content, Nothing)
                DestinationServer.ws.SetProperties(DestFolder.TrimEnd("/"c) & "/" & itemName, GetPropsFromObject(SourceObject))
            Case RSToolKit.ReportService.ItemTypeEnum.DataSource
                Dim content As ReportService.DataSourceDefinition = Nothing
                content = ActualRS.ws.GetDataSourceContents(SourceObject.Path)
                DestinationServer.ws.CreateDataSource(itemName, DestFolder, True, content, Nothing)
                DestinationServer.ws.SetProperties(DestFolder.TrimEnd("/"c) & "/" & itemName, GetPropsFromObject(SourceObject))
            Case RSToolKit.ReportService.ItemTypeEnum.Folder
                DestinationServer.ws.CreateFolder(itemName, DestFolder, Nothing)
                ' DestFolder is turned into the path of the new folder, "/Sales" under the root or
                ' "/Archive/Sales" under "/Archive". The folder's children are then copied into
                ' that path by recursion.
                If DestFolder = "/" Then
                    DestFolder += itemName
                Else
                    DestFolder += "/" & itemName
                End If
                DestinationServer.ws.SetProperties(DestFolder, GetPropsFromObject(SourceObject))
                For Each o As ReportService.CatalogItem In ActualRS.GetObjectsByPath(SourceObject.Path)
                    CopyItem(DestinationServer, o, DestFolder)
                Next
            Case RSToolKit.ReportService.ItemTypeEnum.LinkedReport
                ' Linked reports and types not listed here are not copied. A message is shown and
                ' the calling loop goes on.
                ShowException("Copying LinkedReports is not yet implemented.")
            Case RSToolKit.ReportService.ItemTypeEnum.Model
                Dim content As Byte() = Nothing
                content = ActualRS.ws.GetModelDefinition(SourceObject.Path)
                ' Models are created without an overwrite flag, unlike reports, data sources and
                ' resources.
                DestinationServer.ws.CreateModel(itemName, DestFolder, content, Nothing)
                DestinationServer.ws.SetProperties(DestFolder.TrimEnd("/"c) & "/" & itemName, GetPropsFromObject(SourceObject))
            Case RSToolKit.ReportService.ItemTypeEnum.Resource
                Dim content() As Byte
                ' The resource contents are read with the source's MIME type, and the same MIME
                ' type is given to the copy.
                content = ActualRS.ws.GetResourceContents(SourceObject.Path, SourceObject.MimeType)
                DestinationServer.ws.CreateResource(itemName, DestFolder, True, content, SourceObject.MimeType, Nothing)
                DestinationServer.ws.SetProperties(DestFolder.TrimEnd("/"c) & "/" & itemName, GetPropsFromObject(SourceObject))
            Case Else
                ShowException("Unsupported Object")
        End Select
    End Sub

    ''' <summary>
    ''' Both branches produce the same two properties, Description and Hidden, taken from the
    ''' catalog item.
    ''' </summary>
    Private Function GetPropsFromObject(ByVal ci As ReportService.CatalogItem) As ReportService.Property()
        Dim obj As New List(Of ReportService.Property)
        Select Case ci.Type
            Case RSToolKit.ReportService.ItemTypeEnum.Folder

                obj.Add(AsProp("Description", ci.Description))
                obj.Add(AsProp("Hidden", ci.Hidden))
            Case Else
                obj.Add(AsProp("Description", ci.Description))
                obj.Add(AsProp("Hidden", ci.Hidden))
        End Select

        Return obj.ToArray
    End Function

    ''' <summary>
    ''' The value parameter is a String, so a Boolean such as Hidden arrives as "True" or "False".
    ''' </summary>
    Private Function AsProp(ByVal key As String, ByVal value As String) As ReportService.Property
        Dim prop As New ReportService.Property
        prop.Name = key
        prop.Value = value
        Return prop
    End Function

    Private Sub EigenschaftenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EigenschaftenToolStripMenuItem.Click
        Try


            ' A server root opens the server properties dialog. A folder node opens the item
            ' properties dialog, and only that one reloads the list on OK. With no node selected,
            ' the exception leads to the connect message.
            If Me.tvReportServer.SelectedNode.Tag.ToString = "RSToolKit.ReportServer" Then
                Dim frm As New frmServerProperties
                frm.ReportServer = ActualRS
                frm.ShowDialog()
            Else
                Dim frm As New frmProperties
                frm.CatalogItem = CType(Me.tvReportServer.SelectedNode.Tag, RSToolKit.ReportService.CatalogItem)
                frm.ReportServer = ActualRS
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    UpdateLV()
                End If
            End If
        Catch ex As Exception
            ShowException("You must connect to a report server.", ex)
        End Try
    End Sub

    Private Sub UploadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadToolStripMenuItem.Click
        Upload()
    End Sub

    Private Sub RSToolKitHomepageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSToolKitHomepageToolStripMenuItem.Click
        ' Opens the project homepage through the shell.
        System.Diagnostics.Process.Start("http://project-home.example")
    End Sub

    Private Sub tvReportServer_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvReportServer.DragDrop
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then Exit Sub

        ' The sender is the recipient of the dragged object
        Dim tree As TreeView = CType(sender, TreeView)

        ' Retrieve the node that was dragged.
        Dim nodeSource As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

        ' DragOver has already selected the node under the pointer, so the selected node is the
        ' drop target.
        Dim target As TreeNode = tree.SelectedNode
        ' A drop on empty tree space has no target node, and nothing is moved.
        If target Is Nothing Then Exit Sub
        ' Button2, Cancel, is the default, so pressing Enter cancels the move.
        Dim result As DialogResult = _
            MessageBox.Show(String.Format("Move Folder '{0}' to '{1}'?", nodeSource.Name, target.Name), _
                            "Move Folder", _
                            MessageBoxButtons.OKCancel, _
                            MessageBoxIcon.Question, _
                            MessageBoxDefaultButton.Button2)

        If result = Windows.Forms.DialogResult.OK Then

            If nodeSource.Tag.ToString = "RSToolKit.ReportServer" Then
                ShowException("You cannot move a report server.")
            ElseIf target Is Nothing Then

            Else
                Try
                    Dim nc As ReportService.CatalogItem = CType(nodeSource.Tag, ReportService.CatalogItem)

                    Dim Pfad As String = Nothing
                    Dim OldName As String = Nothing
                    ' A server root as target means the catalog root "/".
                    If Not target.Tag.ToString = "RSToolKit.ReportServer" Then
                        Dim folder As ReportService.CatalogItem = CType(target.Tag, ReportService.CatalogItem)
                        Pfad = folder.Path
                    Else
                        Pfad = "/"
                    End If
                    OldName = nc.Path.Substring(nc.Path.LastIndexOf("/") + 1, nc.Path.Length - (nc.Path.LastIndexOf("/") + 1))
                    ' TrimEnd turns target "/" into an empty string, so "/A/Report" dropped on a
                    ' root becomes "/Report". The move runs on ActualRS, which the selection
                    ' change during DragOver has set to the target node's server.
                    Me.ActualRS.ws.MoveItem(nc.Path, Pfad.TrimEnd("/"c) & "/" & OldName)
                    UpdateTV()
                Catch ex As Exception
                    ShowException("An error has occurred.", ex)
                End Try
            End If

        End If
    End Sub

    Private Sub tvReportServer_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvReportServer.DragEnter

        ' A move is offered only when the dragged data is a TreeNode. The second argument also
        ' allows data that can be converted to that format.
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub tvReportServer_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvReportServer.DragOver
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then Exit Sub

        Dim tree As TreeView = CType(sender, TreeView)

        ' Select the node under the mouse pointer.
        Dim target As TreeNode = tree.GetNodeAt(tree.PointToClient(New Point(e.X, e.Y)))
        ' The effect is computed again only when the pointer reaches a different node. While the
        ' pointer stays on the same node, the last effect remains.
        If tree.SelectedNode IsNot target Then
            tree.SelectedNode = target


            Dim nodeSource As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

            ' Walking up from the target refuses a drop onto the dragged node itself or onto any
            ' of its descendants. When the target is Nothing the loop is skipped and Move is
            ' allowed, but DragDrop then exits because no node is selected.
            Do While Not target Is Nothing
                If target Is nodeSource Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                target = target.Parent
            Loop

            e.Effect = DragDropEffects.Move

        End If

    End Sub

    Private Sub tvReportServer_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvReportServer.ItemDrag
        ' Starts the drag with the dragged TreeNode as data, which the drop handlers read back by
        ' its type name.
        DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    Private Sub LicenseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenseToolStripMenuItem.Click
        ' Uses the default instance of frmLicense provided by Visual Basic.
        frmLicense.ShowDialog()
    End Sub


    Private Sub lvReports_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvReports.KeyDown
        If lvReports.SelectedItems.Count > 0 Then
            If lvReports.SelectedItems.Count = 1 Then
                Select Case e.KeyCode
                    Case Keys.F2

                End Select
            Else

            End If

        End If
    End Sub


    Private Sub lvPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvPreview.Click
        ' Previews only the first selected item and only if it is a report or linked report. Other
        ' types do nothing.
        If lvReports.SelectedItems.Count > 0 Then
            Dim f As New frmPreview
            Dim li As ListViewItem = lvReports.SelectedItems(0)
            Dim ci As ReportService.CatalogItem = CType(li.Tag, RSToolKit.ReportService.CatalogItem)
            If ci.Type = RSToolKit.ReportService.ItemTypeEnum.Report Or ci.Type = RSToolKit.ReportService.ItemTypeEnum.LinkedReport Then
                f.Report = ci.Path
                ' The preview form receives the report path and the server as a Uri built from
                ' WebServiceURL.
                f.ReportServer = New Uri(ActualRS.WebServiceURL)
                f.ShowDialog()
            End If
        Else
            ShowInformation("You must select a report first to be able to preview it.")
        End If
    End Sub

    Private Sub RDLViewerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDLViewerToolStripMenuItem.Click
        If lvReports.SelectedItems.Count > 0 Then
            Dim f As New frmShowRDL
            Dim li As ListViewItem = lvReports.SelectedItems(0)
            Dim ci As ReportService.CatalogItem = CType(li.Tag, RSToolKit.ReportService.CatalogItem)
            ' Like the preview, this acts on the first selected item if it is a report or linked
            ' report, and passes the path, the item and ActualRS to the viewer.
            If ci.Type = RSToolKit.ReportService.ItemTypeEnum.Report Or ci.Type = RSToolKit.ReportService.ItemTypeEnum.LinkedReport Then
                f.Report = ci.Path
                f.CatalogItem = ci
                f.Server = ActualRS
                f.ShowDialog()
            End If
        Else
            ShowInformation("You must select a report file first to be able to views its definition.")
        End If
    End Sub

    Private Sub tvKopieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvKopieren.Click

        Dim frm As New frmMove
        For Each node As TreeNode In Me.tvReportServer.Nodes
            frm.Add(CType(node.Tag, ReportServer))
        Next
        frm.Copy = True

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Copies the item of the selected tree node with the same CopyItem logic used for list
            ' items.
            Dim ci As ReportService.CatalogItem = CType(Me.tvReportServer.SelectedNode.Tag, RSToolKit.ReportService.CatalogItem)

            Dim ServerObj As ReportServer = frm.ReportServer

            ' An Item without a Path means the catalog root, so "/" is used.
            Dim destFolder As String = frm.Item.Path
            If IsNothing(destFolder) Then
                destFolder = "/"
            End If
            Try
                CopyItem(ServerObj, ci, destFolder)
            Catch ex As Exception
                ShowException("An error occured while copying elements", ex)
                UpdateTV()
            End Try
            ' The tree is rebuilt after the copy, so after an error it is rebuilt twice.
            UpdateTV()
        End If
    End Sub

    Private Sub lvReports_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvReports.MouseDoubleClick
        ' Double-clicking a folder finds the tree node whose key equals the folder's Path and
        ' selects it. Selecting it raises AfterSelect, and SetActualRS then runs once more here.
        ' When several roots contain the same path, the first node found is used.
        Dim ci As RSToolKit.ReportService.CatalogItem = CType(Me.lvReports.SelectedItems(0).Tag, RSToolKit.ReportService.CatalogItem)
        If ci.Type = RSToolKit.ReportService.ItemTypeEnum.Folder Then
            tvReportServer.SelectedNode = tvReportServer.Nodes.Find(ci.Path, True)(0)
            SetActualRS()
        End If

    End Sub

    Private Sub frmExplorer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A server has to be added first, so the add-server dialog opens centered on screen as
        ' soon as the form loads.
        AddServer(FormStartPosition.CenterScreen)
    End Sub

    Private Sub SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SToolStripMenuItem.Click
        Try
            ' An empty search box does nothing. Results replace the list, and strPath and the tree
            ' selection stay unchanged.
            If Not txtSearch.Text = "" Then
                lvReports.Items.Clear()
                lvReports.Items.AddRange(Search(txtSearch.Text))
            End If
        Catch ex As Exception
            ShowException("An error occured.", ex)
        End Try
    End Sub

    Private Sub IndexServerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexServerToolStripMenuItem.Click
        Dim frm As New frmReindex
        ' The reindex dialog works on the server of the current selection, which is Nothing if no
        ' node has been selected yet.
        frm.Server = ActualRS
        frm.ShowDialog()
    End Sub

End Class
