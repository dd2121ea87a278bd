' Catalog actions for the explorer window. Menu, toolbar and context-menu handlers call shared
' helpers, which talk to the selected report server through ActualRS.ws and then redraw either the
' tree (UpdateTV) or the item list (UpdateLV). Each server in RS gets one root node in the tree,
' tagged with the server object. Deeper tree nodes and all list items carry their CatalogItem in
' Tag. SetActualRS sets ActualRS and strPath from the selected node, and most other helpers read
' those two fields, so a node must be selected first. Export handlers pass a format to Export,
' which calls Render to run the report through the execution endpoint and write the returned bytes
' to a user-chosen file.
Imports System.Windows.Forms.TreeNode
Imports RSToolKit.ReportService
Imports System.IO
Imports System.Xml

Partial Public Class frmExplorer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each export menu entry only picks an ExportEnum value; Export filters the selection to
    ''' reports and Render maps the value to a file filter and a rendering format name.
    ''' </summary>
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

    ''' <summary>
    ''' Both folder entries (list and tree menus) create the new folder under the path of the
    ''' selected tree node, not under a selected list item.
    ''' </summary>
    Private Sub lvOrdner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvOrdner.Click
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

    ''' <summary>
    ''' Every selected list item gets its own snapshot call, using the CatalogItem stored in its
    ''' Tag.
    ''' </summary>
    Private Sub SnapshotErstellenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvSnapshot.Click
        For Each Item As ListViewItem In lvReports.SelectedItems
            CreateSnapShot(Item.Tag)
        Next
    End Sub

    Private Sub ReportDefinitionLanguageXMLSchemaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportDefinitionLanguageXMLSchemaToolStripMenuItem1.Click
        ' With no server selected, ActualRS is Nothing, so reading WebServiceURL throws and the
        ' catch shows the "must connect" message instead of opening the browser.
        Try
            Dim objBrowser As New frmBrowser
            objBrowser.URL = ActualRS.WebServiceURL & "/reportdefinition.xsd"
            objBrowser.ShowDialog()

        Catch ex As Exception
            ShowException("You must connect to a ReportServer", ex)
        End Try

    End Sub

    Private Sub InfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoToolStripMenuItem.Click
        Dim objFrmInfo As New frmInfo
        objFrmInfo.ShowDialog()
    End Sub

    Private Sub tsbAddServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddServer.Click
        AddServer(FormStartPosition.CenterParent)
    End Sub

    Private Sub tsbRemoveServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRemoveServer.Click
        RemoveServer()
    End Sub

    Private Sub BerichtsManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BerichtsManagerToolStripMenuItem.Click
        Try
            ' Unlike the schema viewer above, this checks ActualRS explicitly, so a missing server
            ' gets an information dialog rather than an error.
            If Not IsNothing(ActualRS) Then
                Dim strLink As String = ActualRS.WebServiceURL & "/ReportBuilder/ReportBuilder.application"
                ' Process.Start hands the address to the shell, which opens the server-hosted
                ' Report Builder application.
                Process.Start(strLink)
            Else
                ShowInformation("You have to connect to at least one SSRS instance to be able to use the Report Builder feature.")
            End If

        Catch ex As Exception
            ShowException("An error occured.", ex)
        End Try


    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Replaces the whole list with name matches from Search; folders are already filtered out
        ' there.
        Try
            lvReports.Items.Clear()
            lvReports.Items.AddRange(Me.Search(txtSearch.Text()))
        Catch ex As Exception
            ShowException("An error occured.", ex)
        End Try


    End Sub

    Private Sub tsbRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRefresh.Click
        ' The tree and list are rebuilt before reindexing, and the background indexer gets the
        ' full server collection.
        UpdateTV()
        UpdateLV()
        ReIndex.Server = RS
        ' RunWorkerAsync throws if the worker is still running, so a refresh during indexing skips
        ' the new run.
        If Not bwIndexer.IsBusy Then
            bwIndexer.RunWorkerAsync()
        End If

    End Sub

    Private Sub lvEigenschaften_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvEigenschaften.Click
        Dim objFrmProperties As New frmProperties
        ' Only the first selected item is edited, even if several are selected; the list is
        ' reloaded only when the dialog returns OK.
        objFrmProperties.CatalogItem = lvReports.SelectedItems(0).Tag
        objFrmProperties.ReportServer = ActualRS
        If objFrmProperties.ShowDialog() = DialogResult.OK Then
            UpdateLV()
        End If

    End Sub

    Private Sub lvSQLRS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvSQLRS.Click
        ' Each selected item is exported as RDL separately, in selection order.
        For Each Item As ListViewItem In lvReports.SelectedItems
            Dim objItem As CatalogItem = Item.Tag
            ExportAsRDL(objItem)
        Next

    End Sub

    Private Sub tvLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvLoeschen.Click
        ' A root node's Tag is the server object, whose ToString gives its full type name, so this
        ' comparison detects a server node as opposed to a catalog item.
        If tvReportServer.SelectedNode.Tag.ToString = "RSToolKit.ReportServer" Then
            MsgBox("Der Report Server kann nicht gelöscht werden." & vbCrLf & "Sie können über Datei -> ReportServer die Registrierung des ausgewählten ReportServers entfernen.", MsgBoxStyle.Information, "ReportServer")
        Else
            ' Deleting a folder removes everything under it in one service call; the tree is
            ' rebuilt only when DeleteItem reports success, and a failure shows no message here.
            If MsgBox("Do you really want to delete the whole content of this folder?" & vbCrLf & "All elements inside of the folder will be deleted.", MsgBoxStyle.YesNo, "Delete node") = MsgBoxResult.Yes Then
                Dim objItem As CatalogItem = tvReportServer.SelectedNode.Tag
                If DeleteItem(objItem.Path) Then
                    UpdateTV()
                End If
            End If

        End If

    End Sub

    Private Sub lvLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvLoeschen.Click
        ' Each item is deleted on its own, so one failure is reported and the loop goes on with
        ' the rest; the list reloads once after all attempts.
        If MsgBox("Do you really want to delete the selected objects?" & vbCrLf & "The selected elements will be deleted permamently.", MsgBoxStyle.YesNo, "Delete elements") = MsgBoxResult.Yes Then
            For Each Item As ListViewItem In lvReports.SelectedItems
                Dim objItem As CatalogItem = Item.Tag
                Try
                    If Not DeleteItem(objItem.Path) Then ShowException("An error occured while deleting elements.")
                Catch ex As Exception
                    ShowException("An error occured while deleting elements.", ex)
                End Try

            Next
            UpdateLV()
        End If

    End Sub
    ''' <summary>
    ''' Shows an error dialog with a toolbar. When an exception is passed, it is attached as
    ''' InnerException so its details appear in the dialog; Nothing gives a text-only dialog.
    ''' </summary>
    Private Sub ShowException(ByVal Text As String, Optional ByVal ExceptionText As Exception = Nothing)
        Dim dialog As New Microsoft.SqlServer.MessageBox.ExceptionMessageBox
        dialog.Text = Text
        dialog.Caption = "RSToolKit Beta"
        dialog.ShowToolBar = True
        dialog.Buttons = Microsoft.SqlServer.MessageBox.ExceptionMessageBoxButtons.OK
        dialog.Symbol = Microsoft.SqlServer.MessageBox.ExceptionMessageBoxSymbol.Error
        dialog.HelpLink = "http://help.example/documentation"

        If Not IsNothing(ExceptionText) Then
            dialog.InnerException = ExceptionText
        End If

        dialog.Beep = True
        dialog.Show(Me)

    End Sub

    ''' <summary>
    ''' Warning-style variant without a toolbar or exception details; a Nothing caption falls back
    ''' to the application caption.
    ''' </summary>
    Private Sub ShowInformation(ByVal Text As String, Optional ByVal Caption As String = Nothing)
        Dim dialog As New Microsoft.SqlServer.MessageBox.ExceptionMessageBox
        dialog.Text = Text
        dialog.ShowToolBar = False
        dialog.Buttons = Microsoft.SqlServer.MessageBox.ExceptionMessageBoxButtons.OK
        dialog.Symbol = Microsoft.SqlServer.MessageBox.ExceptionMessageBoxSymbol.Warning
        dialog.HelpLink = "http://help.example/documentation"

        If Not IsNothing(Caption) Then
            dialog.Caption = Caption
        Else
            dialog.Caption = "RSToolKit Beta"
        End If

        dialog.Beep = True
        dialog.Show(Me)

    End Sub

    ''' <summary>
    ''' Rebuilds the whole server tree from RS and then tries to reselect the folder given by
    ''' strPath. BeginUpdate/EndUpdate keep the control from repainting for every added node.
    ''' </summary>
    Private Sub UpdateTV()
        tvReportServer.BeginUpdate()
        ' The expanded state is read before the nodes are cleared, because the selected node is
        ' gone afterwards.
        Dim Exp As Boolean = False
        If Not tvReportServer.SelectedNode Is Nothing Then
            Exp = tvReportServer.SelectedNode.IsExpanded
        End If
        tvReportServer.SelectedNode = Nothing
        tvReportServer.Nodes.Clear()

        ' One failing server is reported and skipped; the other servers are still added to the
        ' tree.
        For Each MyServer As ReportServer In RS
            Try
                tvReportServer.Nodes.Add(MyServer.GetFolderAsNodes)
            Catch ex As Exception
                ShowException("An error occured while updating elements", ex)
            End Try

        Next

        If Not tvReportServer.SelectedNode Is Nothing Then
            tvReportServer.SelectedNode.EnsureVisible()
            If Exp Then
                tvReportServer.SelectedNode.Expand()
            End If
        Else
            ' Find searches all levels by node Name, which holds the item path. The selection is
            ' restored only when exactly one node matches; zero or several matches leave nothing
            ' selected.
            If Not strPath Is Nothing AndAlso tvReportServer.Nodes.Find(strPath, True).Length = 1 Then
                tvReportServer.SelectedNode = tvReportServer.Nodes.Find(strPath, True)(0)
                tvReportServer.SelectedNode.EnsureVisible()
                If Exp Then
                    tvReportServer.SelectedNode.Expand()
                End If
            End If

        End If
        tvReportServer.EndUpdate()

    End Sub

    ''' <summary>
    ''' Lists the items under strPath on ActualRS. Any exception, including ActualRS being Nothing
    ''' before a server is chosen, is swallowed, which leaves the list empty after the Clear.
    ''' </summary>
    Private Sub UpdateLV()
        Try
            lvReports.Items.Clear()
            For Each Item As CatalogItem In ActualRS.GetObjectsByPath(strPath)
                lvReports.Items.Add(GetItemAsListViewItem(Item))
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reading SelectedNode.Index throws when no node is selected, and the catch then disables
    ''' every tree menu entry; otherwise all of them are enabled.
    ''' </summary>
    Private Sub tv_ContextMenue(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsTreeView.Opened
        Try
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
        ' Only the first selected item's type decides which entries are enabled, even when items
        ' of mixed types are selected.
        If lvReports.SelectedItems.Count > 0 Then
            Dim objItem As CatalogItem = lvReports.SelectedItems(0).Tag
            Select Case objItem.Type
                ' Reports and linked reports are the only types that get offline, snapshot,
                ' preview and RDL viewer entries.
                Case ItemTypeEnum.Report, ItemTypeEnum.LinkedReport
                    lvOffline.Enabled = True
                    lvUmbenennen.Enabled = True
                    lvLoeschen.Enabled = True
                    lvVerschieben.Enabled = True
                    lvEigenschaften.Enabled = True
                    lvKopieren.Enabled = True
                    lvSnapshot.Enabled = True
                    lvPreview.Enabled = True
                    RDLViewerToolStripMenuItem.Enabled = True
                Case ItemTypeEnum.Folder
                    lvUmbenennen.Enabled = True
                    lvLoeschen.Enabled = True
                    lvVerschieben.Enabled = True
                    lvEigenschaften.Enabled = True
                    lvKopieren.Enabled = True
                    lvSnapshot.Enabled = False
                    lvPreview.Enabled = False
                    RDLViewerToolStripMenuItem.Enabled = False
                    lvOffline.Enabled = False
                ' For other types, the report-specific entries are switched off.
                Case Else
                    lvUmbenennen.Enabled = True
                    lvLoeschen.Enabled = True
                    lvVerschieben.Enabled = True
                    lvEigenschaften.Enabled = True
                    lvKopieren.Enabled = True
                    lvOffline.Enabled = False
                    lvSnapshot.Enabled = False
                    lvPreview.Enabled = False
                    RDLViewerToolStripMenuItem.Enabled = False
            End Select
        Else
            lvOffline.Enabled = False
            lvUmbenennen.Enabled = False
            lvLoeschen.Enabled = False
            lvVerschieben.Enabled = False
            lvEigenschaften.Enabled = False
            lvKopieren.Enabled = False
            lvSnapshot.Enabled = False
            RDLViewerToolStripMenuItem.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Walks recursively up the Parent chain and returns the root node; the root's Tag is the
    ''' ReportServer that owns the node.
    ''' </summary>
    Private Function GetMasterNode(ByVal Node As System.Windows.Forms.TreeNode) As System.Windows.Forms.TreeNode
        Dim MasterNode As System.Windows.Forms.TreeNode
        If Not Node.Parent Is Nothing Then
            MasterNode = GetMasterNode(Node.Parent)
        Else
            MasterNode = Node
        End If
        Return MasterNode
    End Function

    ''' <summary>
    ''' Drops the last path segment. "/Folder/Report" splits into "", "Folder", "Report"; the first
    ''' two are copied into a three-slot array, joined as "/Folder/" and trimmed to "/Folder". A
    ''' path with only one or two tokens, such as "/Report" or "/", returns "/".
    ''' </summary>
    Private Function GetParentPath(ByVal currentPath As String) As String
        Dim regex As New System.Text.RegularExpressions.Regex("/")
        Dim i As Integer
        Dim strToken() As String = regex.Split(currentPath)
        Dim parentTokens(strToken.Length - 1) As String
        For i = 0 To strToken.Length - 1 - 1
            parentTokens(i) = strToken(i)
        Next
        ' parentTokens has as many slots as strToken, so this branch depends on the token count of
        ' the original path.
        Select Case parentTokens.Length - 1
            Case 0, 1
                Return "/"
            Case Else
                Return String.Join("/", parentTokens).TrimEnd("/")
        End Select
    End Function

    ''' <summary>
    ''' "/A/B" becomes "A/B", splits into "A" and "B", and "B" is returned; "/" gives an empty name.
    ''' </summary>
    Private Function GetNameFromPath(ByVal path As String) As String
        Dim objTokens() As String = path.TrimStart("/").Split("/")
        Return objTokens(objTokens.GetUpperBound(0))
    End Function

    ''' <summary>
    ''' Checks whether an item with this exact path exists. It asks the server for items named
    ''' item.Name under the parent folder, keeps only results whose Path equals item.Path, and
    ''' returns True if any remain.
    ''' </summary>
    Private Function IsExist(ByVal item As CatalogItem, ByVal TheRS As ReportingService2005) As Boolean
        Dim c As New SearchCondition, sc() As SearchCondition, i As Short, items() As CatalogItem, itemsList As ArrayList
        c.Condition = ConditionEnum.Equals
        c.ConditionSpecified = True
        c.Name = "Name"
        c.Value = item.Name
        sc = New SearchCondition() {c}
        items = TheRS.FindItems(GetParentPath(item.Path), BooleanOperatorEnum.And, sc)
        itemsList = New ArrayList(items)
        ' Iterating from the end keeps the remaining indices valid while RemoveAt shrinks the
        ' list; an empty result gives an upper bound of -1, so the loop body never runs.
        For i = items.GetUpperBound(0) To 0 Step -1
            If items(i).Path <> item.Path Then
                itemsList.RemoveAt(i)
            End If
        Next
        Select Case itemsList.Count
            Case 0
                Return False
            Case 1
                Return True
            Case Else
                Return True
        End Select
    End Function

    Private Sub AddServer(Optional ByVal StartPosition As FormStartPosition = System.Windows.Forms.FormStartPosition.CenterParent)
        Try
            Dim objAddRS As New frmAddRS
            objAddRS.StartPosition = StartPosition

            ' The new server is added last to RS, and UpdateTV adds one root per server in order,
            ' so the last root node is expected to be the new server.
            If objAddRS.ShowDialog() = Windows.Forms.DialogResult.OK Then
                RS.Add(objAddRS.ReportServer)
                UpdateTV()
                tvReportServer.SelectedNode = tvReportServer.Nodes(tvReportServer.Nodes.Count - 1)

                ' Only the newly added server is indexed, and only when no indexing run is in
                ' progress; otherwise it is not indexed until a later refresh.
                If Not bwIndexer.IsBusy Then
                    ReIndex = New ReindexServer(RS.Item(RS.Count - 1))
                    bwIndexer.RunWorkerAsync()
                End If

            End If
        Catch ex As Exception
            ShowException("An error occured while connecting to the specified report server.", ex)
        End Try


    End Sub

    ''' <summary>
    ''' Removes whichever server is currently in ActualRS and rebuilds the tree; ActualRS and the
    ''' list view are not reset here.
    ''' </summary>
    Private Sub RemoveServer()
        RS.Remove(ActualRS)
        UpdateTV()
    End Sub

    ''' <summary>
    ''' Builds a list row whose columns are name, type, size, created by, creation date, modified
    ''' date and modified by. The CatalogItem goes into Tag for the handlers above.
    ''' </summary>
    Private Function GetItemAsListViewItem(ByVal Item As CatalogItem) As ListViewItem
        Dim MyItem As New ListViewItem

        ' Hidden catalog items are shown in red but still listed.
        If Item.Hidden Then
            MyItem.ForeColor = Drawing.Color.Red
        End If

        MyItem.Text = Item.Name
        MyItem.Tag = Item
        Select Case Item.Type

            Case ItemTypeEnum.DataSource
                MyItem.ImageIndex = 1
                MyItem.SubItems.Add("DataSource")
                MyItem.SubItems.Add("")
            Case ItemTypeEnum.LinkedReport
                MyItem.ImageIndex = 2
                MyItem.SubItems.Add("Linked Report")
                ' Size is in bytes and shown in KB with two decimals, for example 2560 becomes
                ' "2.50 KB", using the current culture's number format.
                MyItem.SubItems.Add(FormatNumber(Item.Size / 1024, 2).ToString & " KB")
            Case ItemTypeEnum.Report
                MyItem.ImageIndex = 2
                MyItem.SubItems.Add("Report")
                MyItem.SubItems.Add(FormatNumber(Item.Size / 1024, 2).ToString & " KB")
            Case ItemTypeEnum.Resource
                MyItem.ImageIndex = 2
                MyItem.SubItems.Add("Resource")
                MyItem.SubItems.Add(FormatNumber(Item.Size / 1024, 2).ToString & " KB")
            Case ItemTypeEnum.Unknown
                MyItem.ImageIndex = 2
                MyItem.SubItems.Add("Unknown")
                MyItem.SubItems.Add(FormatNumber(Item.Size / 1024, 2).ToString & " KB")
            Case ItemTypeEnum.Folder
                MyItem.ImageIndex = 0
                MyItem.SubItems.Add("Folder")
                MyItem.SubItems.Add("")
        End Select

        MyItem.SubItems.Add(Item.CreatedBy)
        MyItem.SubItems.Add(Item.CreationDate)
        MyItem.SubItems.Add(Item.ModifiedDate)
        MyItem.SubItems.Add(Item.ModifiedBy)

        Return MyItem

    End Function

    ''' <summary>
    ''' Finds items whose Name contains Text, searching from the root folder, and returns list rows
    ''' for every match that is not a folder.
    ''' </summary>
    Private Function Search(ByVal Text As String) As ListViewItem()
        Dim Results() As CatalogItem = Nothing
        Dim MyCondition As New SearchCondition
        MyCondition.Condition = ConditionEnum.Contains
        MyCondition.ConditionSpecified = True
        MyCondition.Name = "Name"
        MyCondition.Value = Text
        Dim cond() As SearchCondition = {MyCondition}
        ' With a single condition, the Or operator behaves the same as And.
        Results = ActualRS.ws.FindItems("/", BooleanOperatorEnum.Or, cond)

        Dim Items() As ListViewItem = {}
        If Not Results Is Nothing Then
            ' The array is first sized for all results and then trimmed to the non-folder count.
            ' For example, five results with two folders give three rows, and all-folder results
            ' trim to an empty array via ReDim Preserve Items(-1).
            ReDim Items(Results.Length - 1)
            Dim resultCount As Integer = 0
            For i As Integer = 0 To Results.Length - 1
                If Not Results(i).Type = ItemTypeEnum.Folder Then
                    Items(resultCount) = Me.GetItemAsListViewItem(Results(i))
                    resultCount += 1
                End If
            Next
            ReDim Preserve Items(resultCount - 1)
        End If

        Return Items

    End Function

    ''' <summary>
    ''' Renders one report through the ReportExecution2005 service and saves the output. Only the
    ''' Report type gets past the check, so a linked report passed in by Export ends in the "only
    ''' export report items" dialog.
    ''' </summary>
    Private Sub Render(ByVal Item As CatalogItem, ByVal ExportFormat As ExportEnum)
        Dim format As String = Nothing
        Dim extension As String = String.Empty
        Dim mimeType As String = String.Empty
        Dim encoding As String = String.Empty
        Dim warnings() As RSToolKit.ReportExecution.Warning = Nothing
        Dim streamIDs() As String = Nothing

        If Item.Type = ItemTypeEnum.Report Then
            Try
                Dim strEncoding As String = Nothing

                ' Each format sets both the save dialog filter and the rendering format name sent
                ' to the server; a format not listed here leaves strEncoding as Nothing.
                Select Case ExportFormat
                    Case ExportEnum.CSV
                        sfExport.Filter = "CSV-File (*.csv)|*.csv"
                        strEncoding = "CSV"
                    Case ExportEnum.EXCEL
                        sfExport.Filter = "Microsoft Excel (*.xls)|*.xls"
                        strEncoding = "EXCEL"
                    Case ExportEnum.HTMLOWC
                        sfExport.Filter = "HTML Office Web Components (*.html)|*.html"
                        strEncoding = "HTMLOWC"
                    Case ExportEnum.PDF
                        sfExport.Filter = "Adobe Acrobat (*.pdf)|*.pdf"
                        strEncoding = "PDF"
                    Case ExportEnum.XML
                        sfExport.Filter = "XML-File (*.xml)|*.xml"
                        strEncoding = "XML"
                    Case ExportEnum.Image
                        sfExport.Filter = "Image (*.tiff)|*.tiff"
                        strEncoding = "IMAGE"
                    Case ExportEnum.MHTML
                        sfExport.Filter = "Web-Archive (*.mhtml)|*.mhtml"
                        strEncoding = "MHTML"
                    Case ExportEnum.HTML3
                        sfExport.Filter = "HTML 3.2 (*.html)|*.html"
                        strEncoding = "HTML3.2"
                    Case ExportEnum.HTML4
                        sfExport.Filter = "HTML 4.0 (*.html)|*.html"
                        strEncoding = "HTML4.0"
                End Select

                sfExport.FileName = Item.Name

                If sfExport.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim outputStream As Byte() = Nothing
                    Dim RenderService As New RSToolKit.ReportExecution.ReportExecutionService
                    ' The execution endpoint is derived from the management endpoint by swapping
                    ' ReportService2005.asmx for ReportExecution2005.asmx in the URL. The same
                    ' credentials as the management proxy are reused.
                    RenderService.Url = ActualRS.URL.Replace("ReportService2005.asmx", "ReportExecution2005.asmx")
                    RenderService.Credentials = ActualRS.ws.Credentials
                    ' A Nothing history ID renders the live report rather than a stored snapshot.
                    RenderService.LoadReport(Item.Path, Nothing)
                    ' The variable format is Nothing and fills the device-info slot of Render, so
                    ' the server's default settings for the format are used; the other arguments
                    ' receive output values.
                    outputStream = RenderService.Render(strEncoding, format, extension, mimeType, encoding, warnings, streamIDs)
                    ' File.Create overwrites an existing file of the same name, and the Using
                    ' block closes it even if Write throws.
                    Using Stream As FileStream = File.Create(sfExport.FileName)
                        Stream.Write(outputStream, 0, outputStream.Length)
                    End Using
                End If
            Catch ex As Exception
                ShowException("An error occured while trying to export elements.", ex)
            End Try


        Else
            ShowException("You can only export report items.", Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Called for a newly selected tree node. It sets strPath and ActualRS, shows the browsable
    ''' address and reloads the list. A server root maps to "/", and a folder node uses its Name as
    ''' path and its root ancestor's server.
    ''' </summary>
    Private Sub SetActualRS()
        If tvReportServer.SelectedNode.Tag.ToString = "RSToolKit.ReportServer" Then
            strPath = "/"
            ActualRS = tvReportServer.SelectedNode.Tag
        Else
            strPath = tvReportServer.SelectedNode.Name
            ActualRS = GetMasterNode(tvReportServer.SelectedNode).Tag
        End If

        ' The displayed address replaces "ReportServer" with "Reports" in the web service URL and
        ' appends the path; it is only written to the text box.
        txtCurrentPath.Text = ActualRS.WebServiceURL.Replace("ReportServer", "Reports") & strPath
        UpdateLV()

    End Sub

    Private Sub Export(ByVal ExportFormat As ExportEnum)
        For Each Item As ListViewItem In lvReports.SelectedItems
            Dim MyItem As CatalogItem = Item.Tag

            ' Linked reports pass this filter too, but Render then rejects them.
            If MyItem.Type = ItemTypeEnum.Report Or MyItem.Type = ItemTypeEnum.LinkedReport Then
                Try
                    Render(MyItem, ExportFormat)
                Catch ex As Exception
                    ShowException("An error occured while exporting a report", ex)
                End Try
            End If

        Next

    End Sub

    ''' <summary>
    ''' Returns the path of the selected tree node. A server root gives "/" and also makes that
    ''' server ActualRS, while other nodes give the Path of their CatalogItem.
    ''' </summary>
    Private Function GetActualPath() As String
        Dim Path As String = Nothing

        If tvReportServer.SelectedNode.Tag.ToString = "RSToolKit.ReportServer" Then
            Path = "/"
            ActualRS = tvReportServer.SelectedNode.Tag
        Else
            Dim objItem As CatalogItem = tvReportServer.SelectedNode.Tag
            Path = objItem.Path
        End If

        Return Path

    End Function

    Private Sub CreateFolder(ByVal Path As String)
        Dim objNewFolder As New frmNewFolder
        objNewFolder.Pfad = Path
        If objNewFolder.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' The folder name comes straight from the dialog's text box, and Nothing is passed
                ' for properties. Only the tree is rebuilt, so the list shows the new folder only
                ' after it is reloaded.
                ActualRS.ws.CreateFolder(objNewFolder.txtOrdner.Text, Path, Nothing)
                UpdateTV()
            Catch ex As Exception
                ShowException("An error occured while creating a folder.", ex)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Wraps the service delete and turns any exception into False. The exception itself is
    ''' dropped, so callers can only show a generic message.
    ''' </summary>
    Private Function DeleteItem(ByVal Path As String) As Boolean
        Dim Bool As Boolean = False

        Try
            ActualRS.ws.DeleteItem(Path)
            Bool = True

        Catch ex As Exception
            Bool = False

        End Try

        Return Bool

    End Function

    Private Sub tvUmbenennen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvUmbenennen.Click
        ' Server roots are skipped silently; only catalog item nodes can be renamed.
        If Not tvReportServer.SelectedNode.Tag.ToString = "RSToolKit.ReportServer" Then
            Dim objItem As CatalogItem = tvReportServer.SelectedNode.Tag
            Dim frmRename As New frmRename
            ' For "/A/B", strParent becomes "/A/" (trailing slash kept) and objname becomes "B".
            ' An item directly under root gives "/" and its name.
            Dim strParent As String = objItem.Path.Substring(0, objItem.Path.LastIndexOf("/") + 1)
            Dim objname As String = objItem.Path.Substring(objItem.Path.LastIndexOf("/") + 1, objItem.Path.Length - (objItem.Path.LastIndexOf("/") + 1))

            frmRename.Pfad = strParent
            frmRename.OldName = objname

            If frmRename.ShowDialog = Windows.Forms.DialogResult.OK Then

                Try
                    ' Renaming is done as a move to a new name inside the same parent folder, so
                    ' only the last path segment changes.
                    ActualRS.ws.MoveItem(PathCombine(strParent, objname), PathCombine(strParent, frmRename.NewObjectName))
                    UpdateTV()
                Catch ex As Exception
                    ' This dialog is built inline without an InnerException, so only the fixed
                    ' text is shown and the cause of the failure is not displayed.
                    Dim dialog As New Microsoft.SqlServer.MessageBox.ExceptionMessageBox
                    dialog.Text = "An error occured while trying to rename an element."
                    dialog.Caption = "RSToolKit Beta"
                    dialog.ShowToolBar = True
                    dialog.Symbol = Microsoft.SqlServer.MessageBox.ExceptionMessageBoxSymbol.Error
                    dialog.Beep = True
                    dialog.Show(Me)
                End Try

            End If
        End If
    End Sub

End Class
