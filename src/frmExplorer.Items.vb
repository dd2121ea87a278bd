' Runs the explorer form's item commands against a Reporting Services catalog through each
' ReportServer's ws proxy: moving, renaming, copying, uploading, exporting, previewing and
' creating reports, data sources and folders. Tree-node and list-item tags hold either a
' ReportServer or a CatalogItem, and the handlers take catalog paths from those tags. CopyItem
' reads source content through ActualRS but writes to whichever server was picked in frmMove,
' recursing into folders. Copies and list moves avoid name clashes by prefixing "Copy of" until
' IsExist reports a free path. Tree drag-and-drop runs ItemDrag, DragEnter, DragOver, then
' DragDrop, where DragOver selects the node that DragDrop later reads as the target.
Imports System.IO

Partial Public Class frmExplorer
    Inherits System.Windows.Forms.Form

    Private Sub tvVerschieben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvVerschieben.Click
        ' Server nodes are told apart by their tag's ToString text; every other tree node is
        ' treated as holding a CatalogItem.
        If Me.tvReportServer.SelectedNode.Tag.ToString = "RSToolKit.ReportServer" Then
            ShowException("It is not possible to move a ReportServer", Nothing)
        Else

            Dim catItem As ReportService.CatalogItem = CType(Me.tvReportServer.SelectedNode.Tag, RSToolKit.ReportService.CatalogItem)
            Dim frm As New frmMove
            ' Pfad keeps everything up to and including the last "/", and OldName keeps the rest.
            ' For "/Sales/Q1", LastIndexOf gives 6, so Pfad is "/Sales/" and OldName is "Q1". For
            ' "/Top", Pfad is "/" and OldName is "Top".
            Dim Pfad As String = catItem.Path.Substring(0, catItem.Path.LastIndexOf("/") + 1)
            Dim OldName As String = catItem.Path.Substring(catItem.Path.LastIndexOf("/") + 1, catItem.Path.Length - (catItem.Path.LastIndexOf("/") + 1))
            ' Each top-level tree node is taken to carry a ReportServer, and frmMove lists them as
            ' destinations in tree order.
            For Each Node As TreeNode In Me.tvReportServer.Nodes
                frm.Add(CType(Node.Tag, ReportServer))
            Next

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Try

                    ' frmMove gives a root-folder pick a CatalogItem with no Path. VB
                    ' concatenation treats Nothing as empty, so strtarget & "/" & OldName then
                    ' becomes "/OldName".
                    Dim strtarget As String = Nothing
                    If Not IsNothing(frm.Item) Then
                        strtarget = frm.Item.Path
                    End If

                    ActualRS.ws.MoveItem(Pfad & OldName, strtarget & "/" & OldName)
                    UpdateTV()
                Catch ex As Exception
                    ShowException("An error occured while moving elements", ex)

                End Try
            End If
        End If
    End Sub

    Private Sub ExportAsRDL(ByVal Item As ReportService.CatalogItem)
        sfExport.Filter = "SQL Server Report (*.rpt)|*.rpt|SQL Server Report (*.rdl)|*.rdl"
        sfExport.FileName = ""
        If sfExport.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' The definition bytes go to the chosen file unchanged; passing False to WriteAllBytes
            ' replaces an existing file instead of appending to it.
            Dim RDL As Byte() = ActualRS.ws.GetReportDefinition(Item.Path)
            My.Computer.FileSystem.WriteAllBytes(sfExport.FileName, RDL, False)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the three view menu checks mutually exclusive. Views other than Details, SmallIcon and
    ''' List leave all three unchecked.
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
        ' Snapshots are requested only for reports and linked reports; any other item type is
        ' ignored without a message.
        If Item.Type = RSToolKit.ReportService.ItemTypeEnum.Report Or Item.Type = RSToolKit.ReportService.ItemTypeEnum.LinkedReport Then
            Try
                ActualRS.ws.CreateReportHistorySnapshot(Item.Path, Nothing)
            Catch ex As Exception
                ShowException("An error occured while creating a snapshot.", ex)
            End Try
        End If
    End Sub


    Public Sub CreateDataSource_MsgBox()
        Dim f As New frmDataSource
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The list refreshes only on a True result. Errors from the web service are not caught
            ' here and leave this method as exceptions.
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


    ''' <summary>
    ''' Builds an SQL-extension data source definition that uses either Windows credentials or the
    ''' given user name and password, then creates it under the folder held in strPath. Every normal
    ''' return gives True, so failure shows only as an exception from the service call.
    ''' </summary>
    Public Function CreateDataSource(ByVal ConnectionString As String, ByVal WindowsAuthentication As Boolean, ByVal Benutzername As String, ByVal Password As String, ByVal DatasourceName As String, ByVal Overwrite As Boolean) As Boolean
        Dim dsd As New ReportService.DataSourceDefinition
        dsd.ConnectString = ConnectionString

        If WindowsAuthentication = True Then
            dsd.WindowsCredentials = True
        Else

            dsd.UserName = Benutzername
            dsd.Password = Password
            dsd.WindowsCredentials = False
        End If
        dsd.Extension = "SQL"
        dsd.Enabled = True
        ' The *Specified flags tell the XML serializer to send Enabled and ImpersonateUser.
        ' ImpersonateUser itself is left at its default of False.
        dsd.EnabledSpecified = True
        dsd.ImpersonateUserSpecified = True
        dsd.Prompt = Nothing

        ActualRS.ws.CreateDataSource(DatasourceName, strPath, Overwrite, dsd, Nothing)
        Return True
    End Function


    ''' <summary>
    ''' Upload uses this overload to create a data source from a definition parsed out of an .rds
    ''' file, always with overwrite.
    ''' </summary>
    Public Function CreateDataSource(ByVal DataSourceDefinition As ReportService.DataSourceDefinition, ByVal DatasourceName As String, ByVal Overwrite As Boolean) As Boolean
        ActualRS.ws.CreateDataSource(DatasourceName, strPath, Overwrite, DataSourceDefinition, Nothing)
        Return True
    End Function

    Public Sub CreateReport()
        Dim f As New frmNewReport
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim s As Byte() = Nothing

            Dim fs As New FileStream(f.Filename, FileMode.Open, FileAccess.Read)
            ' ReDim sets the upper bound, so Length - 1 gives exactly Length elements. A 1200-byte
            ' file gives s(1199), which a single Read then fills.
            ReDim s(fs.Length - 1)
            fs.Read(s, 0, fs.Length)
            fs.Close()
            ActualRS.ws.CreateReport(f.ReportName, Me.strPath, f.Overwrite, s, Nothing)
            UpdateLV()
        End If
    End Sub

    Public Sub Upload()
        If ofdUpload.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim failedlist As New ArrayList
            For Each filename As String In ofdUpload.FileNames

                Dim objFile As New System.IO.FileInfo(filename)
                ' strName is the file name with its extension text removed, so "Sales.rdl" becomes
                ' "Sales". That name becomes the catalog item name.
                Dim strName As String = Replace(objFile.Name, objFile.Extension, "")

                ' Each file is handled on its own, and a failure only adds an entry to failedlist.
                ' Reports record the bare name, while data sources and other files record the full
                ' path.
                Select Case objFile.Extension
                    Case ".rdl"
                        Try
                            Dim s As Byte() = Nothing
                            Dim fs As New FileStream(objFile.FullName, FileMode.Open, FileAccess.Read)
                            ReDim s(fs.Length - 1)
                            fs.Read(s, 0, fs.Length)
                            fs.Close()
                            ' Uploaded reports always overwrite an existing item of the same name
                            ' in the strPath folder.
                            ActualRS.ws.CreateReport(strName, strPath, True, s, Nothing)
                        Catch ex As Exception
                            failedlist.Add(strName)
                        End Try
                    Case ".rds" 'DataSource
                        Try

                            Dim xmlSourceDoc As New System.Xml.XmlDocument()
                            ' With no resolver, Load does not fetch external resources such as
                            ' DTDs referenced by the file.
                            xmlSourceDoc.XmlResolver = Nothing
                            xmlSourceDoc.Load(objFile.FullName)
                            Dim dsd As New ReportService.DataSourceDefinition
                            ' Reads ConnectionString and Extension from the child elements of each
                            ' top-level node, so the last such node wins. A missing element makes
                            ' Item return Nothing and InnerText throw, and the Catch turns that
                            ' into a failed entry.
                            For Each objNode As Xml.XmlNode In xmlSourceDoc.ChildNodes
                                dsd.ConnectString = objNode.Item("ConnectionString").InnerText
                                dsd.Extension = objNode.Item("Extension").InnerText
                            Next
                            CreateDataSource(dsd, strName, True)


                        Catch ex As Exception
                            failedlist.Add(objFile.FullName)
                        End Try
                    Case Else 'Resource
                        failedlist.Add(objFile.FullName)
                End Select
                ' The list is refreshed after every file, so items uploaded so far appear even
                ' when later files fail.
                UpdateLV()
            Next
            ' The message box is always built, but it is shown only when at least one file failed.
            Dim exmb As New Microsoft.SqlServer.MessageBox.ExceptionMessageBox
            exmb.Text = "Errors occured during upload of elements:" & vbNewLine & vbNewLine
            For i As Integer = 0 To failedlist.Count - 1
                exmb.Text += failedlist(i) & vbNewLine
            Next
            exmb.Caption = "RSToolKit Beta"
            exmb.ShowToolBar = True
            exmb.Symbol = Microsoft.SqlServer.MessageBox.ExceptionMessageBoxSymbol.Error
            exmb.Beep = True
            If failedlist.Count > 0 Then exmb.Show(Me)


        End If
    End Sub

    Private Sub lvUmbenennen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvUmbenennen.Click
        ' Only the first selected item is renamed. Renaming is a MoveItem within the same parent
        ' path Pfad.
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
                ' One Try wraps the whole loop, so an exception stops the remaining items, while
                ' items already moved stay moved.
                For Each obj As ListViewItem In Me.lvReports.SelectedItems

                    Dim catItem As ReportService.CatalogItem = CType(obj.Tag, RSToolKit.ReportService.CatalogItem)
                    Dim Pfad As String = catItem.Path.Substring(0, catItem.Path.LastIndexOf("/") + 1)
                    Dim OldName As String = catItem.Path.Substring(catItem.Path.LastIndexOf("/") + 1, catItem.Path.Length - (catItem.Path.LastIndexOf("/") + 1))
                    ' NewName starts equal to OldName and changes only when the destination name
                    ' is taken.
                    Dim NewName As String = catItem.Path.Substring(catItem.Path.LastIndexOf("/") + 1, catItem.Path.Length - (catItem.Path.LastIndexOf("/") + 1))
                    Dim ServerObj As ReportServer = frm.ReportServer

                    Dim newitem As New ReportService.CatalogItem
                    newitem.Path = frm.Item.Path & "/" & OldName
                    newitem.Name = OldName
                    ' The prefix repeats until IsExist reports the path free. If "Sales" and "Copy
                    ' of Sales" both exist, the item ends up as "Copy of Copy of Sales".
                    While IsExist(newitem, ServerObj.ws) = True
                        NewName = "Copy of " & newitem.Name
                        newitem.Name = "Copy of " & newitem.Name
                        newitem.Path = frm.Item.Path & "/" & NewName
                    End While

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
        frm.Copy = True

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each obj As ListViewItem In Me.lvReports.SelectedItems
                Dim ci As ReportService.CatalogItem = CType(obj.Tag, RSToolKit.ReportService.CatalogItem)

                Dim ServerObj As ReportServer = frm.ReportServer

                ' A root-folder pick has no Path, which is read as "/".
                Dim destFolder As String = frm.Item.Path
                If IsNothing(destFolder) Then
                    destFolder = "/"
                End If
                ' Each item has its own Try, so a failed copy is reported and the loop goes on
                ' with the next selected item.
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
    ''' Copies one catalog item into DestFolder on DestinationServer under a free name, then copies
    ''' its Description and Hidden properties. Source content always comes from ActualRS. Folders
    ''' are created and then filled by recursing over their children.
    ''' </summary>
    Private Sub CopyItem(ByVal DestinationServer As ReportServer, ByVal SourceObject As RSToolKit.ReportService.CatalogItem, ByVal DestFolder As String)

        Dim itemName As String = SourceObject.Name

        Dim objneu As New ReportService.CatalogItem
        objneu.Path = PathCombine(DestFolder, itemName)
        objneu.Name = itemName
        ' For "/A" holding "Sales", the next candidate is "/A/Copy of Sales", and so on until
        ' IsExist reports the path free.
        While IsExist(objneu, DestinationServer.ws) = True
            objneu.Name = "Copy of " & objneu.Name
            objneu.Path = PathCombine(DestFolder, objneu.Name)
        End While

        itemName = objneu.Name
        Select Case SourceObject.Type
            Case RSToolKit.ReportService.ItemTypeEnum.Report
                Dim content() As Byte = Nothing
                content = ActualRS.ws.GetReportDefinition(SourceObject.Path)
                ' Create calls pass overwrite True, but the loop above has already chosen a name
                ' that IsExist reports as free.
                DestinationServer.ws.CreateReport(itemName, DestFolder, True, content, Nothing)
                DestinationServer.ws.SetProperties(PathCombine(DestFolder, itemName), GetPropsFromObject(SourceObject))
            Case RSToolKit.ReportService.ItemTypeEnum.DataSource
                Dim content As ReportService.DataSourceDefinition = Nothing
                content = ActualRS.ws.GetDataSourceContents(SourceObject.Path)
                DestinationServer.ws.CreateDataSource(itemName, DestFolder, True, content, Nothing)
                DestinationServer.ws.SetProperties(PathCombine(DestFolder, itemName), GetPropsFromObject(SourceObject))
            Case RSToolKit.ReportService.ItemTypeEnum.Folder
                DestinationServer.ws.CreateFolder(itemName, DestFolder, Nothing)
                ' The child path is built by hand: "/" with "Reports" gives "/Reports", and "/A"
                ' gives "/A/Reports". The recursion then uses it as the new parent.
                If DestFolder = "/" Then
                    DestFolder += itemName
                Else
                    DestFolder += "/" & itemName
                End If
                DestinationServer.ws.SetProperties(DestFolder, GetPropsFromObject(SourceObject))
                ' Children are listed on the source server by the source folder's path and copied
                ' into the newly created folder. A child that can't be copied only shows a
                ' message, and its siblings are still copied.
                For Each o As ReportService.CatalogItem In ActualRS.GetObjectsByPath(SourceObject.Path)
                    CopyItem(DestinationServer, o, DestFolder)
                Next
            Case RSToolKit.ReportService.ItemTypeEnum.LinkedReport
                ' Linked reports and unknown types create nothing at the destination.
                ShowException("Copying LinkedReports is not yet implemented.")
            Case RSToolKit.ReportService.ItemTypeEnum.Model
                Dim content As Byte() = Nothing
                content = ActualRS.ws.GetModelDefinition(SourceObject.Path)
                DestinationServer.ws.CreateModel(itemName, DestFolder, content, Nothing)
                DestinationServer.ws.SetProperties(PathCombine(DestFolder, itemName), GetPropsFromObject(SourceObject))
            Case RSToolKit.ReportService.ItemTypeEnum.Resource
                Dim content() As Byte
                content = ActualRS.ws.GetResourceContents(SourceObject.Path, SourceObject.MimeType)
                DestinationServer.ws.CreateResource(itemName, DestFolder, True, content, SourceObject.MimeType, Nothing)
                DestinationServer.ws.SetProperties(PathCombine(DestFolder, itemName), GetPropsFromObject(SourceObject))
            Case Else
                ShowException("Unsupported Object")
        End Select
    End Sub

    ''' <summary>
    ''' Every item type yields the same two properties, Description and Hidden, which SetProperties
    ''' writes onto the copy.
    ''' </summary>
    Private Function GetPropsFromObject(ByVal ci As ReportService.CatalogItem) As ReportService.Property()
        Dim obj As New List(Of ReportService.Property)
        Select Case ci.Type
            Case RSToolKit.ReportService.ItemTypeEnum.Folder

                obj.Add(AsProp("Description", ci.Description))
                ' Hidden is a Boolean passed to a String parameter, so it is sent as the text
                ' "True" or "False".
                obj.Add(AsProp("Hidden", ci.Hidden))
            Case Else
                obj.Add(AsProp("Description", ci.Description))
                obj.Add(AsProp("Hidden", ci.Hidden))
        End Select

        Return obj.ToArray
    End Function

    Private Function AsProp(ByVal key As String, ByVal value As String) As ReportService.Property
        Dim prop As New ReportService.Property
        prop.Name = key
        prop.Value = value
        Return prop
    End Function

    Private Sub EigenschaftenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EigenschaftenToolStripMenuItem.Click
        Try


            ' Server nodes open the server properties dialog. Other nodes open the item dialog,
            ' and both views refresh only when that dialog returns OK.
            If Me.tvReportServer.SelectedNode.Tag.ToString = "RSToolKit.ReportServer" Then
                Dim frm As New frmServerProperties
                frm.ReportServer = ActualRS
                frm.ShowDialog()
            Else
                Dim frm As New frmProperties
                frm.CatalogItem = CType(Me.tvReportServer.SelectedNode.Tag, RSToolKit.ReportService.CatalogItem)
                frm.ReportServer = ActualRS
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    UpdateTV()
                    UpdateLV()
                End If
            End If
        Catch ex As Exception
            ' Any exception here, including one from having no selected node, shows this same
            ' connection message.
            ShowException("You must connect to a report server.", ex)
        End Try
    End Sub

    Private Sub UploadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadToolStripMenuItem.Click
        Upload()
    End Sub

    Private Sub RSToolKitHomepageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSToolKitHomepageToolStripMenuItem.Click
        ' Process.Start with a URL passes it to the shell, which opens it in the default browser.
        System.Diagnostics.Process.Start("http://project-home.example")
    End Sub

    Private Sub tvReportServer_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvReportServer.DragDrop
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then Exit Sub

        ' The sender is the recipient of the dragged object
        Dim tree As TreeView = CType(sender, TreeView)

        ' Retrieve the node that was dragged.
        Dim nodeSource As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

        ' DragOver has already made the node under the pointer the selected node, so the selection
        ' is the drop target.
        Dim target As TreeNode = tree.SelectedNode
        ' A drop on empty tree space has no target node, and nothing is moved.
        If target Is Nothing Then Exit Sub
        ' The second button, Cancel, is the default, so pressing Enter does not move anything.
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
                    ' Dropping on a server node moves the item to that server's root "/".
                    ' Otherwise the target tag is taken as a folder CatalogItem, and its path is
                    ' used.
                    If Not target.Tag.ToString = "RSToolKit.ReportServer" Then
                        Dim folder As ReportService.CatalogItem = CType(target.Tag, ReportService.CatalogItem)
                        Pfad = folder.Path
                    Else
                        Pfad = "/"
                    End If
                    OldName = nc.Path.Substring(nc.Path.LastIndexOf("/") + 1, nc.Path.Length - (nc.Path.LastIndexOf("/") + 1))
                    ' The item keeps its name under the new parent: dragging "/A/B" onto "/C"
                    ' moves it to "/C/B". The move always runs through ActualRS.
                    Me.ActualRS.ws.MoveItem(nc.Path, PathCombine(Pfad, OldName))
                    UpdateTV()
                Catch ex As Exception
                    ShowException("An error has occurred.", ex)
                End Try
            End If

        End If
    End Sub

    Private Sub tvReportServer_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvReportServer.DragEnter

        ' Only a dragged TreeNode is accepted, and only as a move. Any other data shows the
        ' no-drop cursor.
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
        ' The effect is worked out only when the node under the pointer changes.
        If tree.SelectedNode IsNot target Then
            tree.SelectedNode = target


            Dim nodeSource As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

            ' Walks up from the target through its parents. If it meets the dragged node, the drop
            ' would put a folder inside itself or its own subtree, so the drop is refused. Empty
            ' space gives no target, leaves the effect as Move, and DragDrop then exits.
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
        ' The dragged TreeNode is the data object, which is the "System.Windows.Forms.TreeNode"
        ' format that the other drag handlers check for.
        DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    Private Sub LicenseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenseToolStripMenuItem.Click
        ' Uses the VB default instance of frmLicense instead of a new form.
        frmLicense.ShowDialog()
    End Sub


    Private Sub lvPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvPreview.Click
        ' Previews only the first selected item. Items that are not reports or linked reports are
        ' ignored without a message.
        If lvReports.SelectedItems.Count > 0 Then
            Dim f As New frmPreview
            Dim li As ListViewItem = lvReports.SelectedItems(0)
            Dim ci As ReportService.CatalogItem = CType(li.Tag, RSToolKit.ReportService.CatalogItem)
            If ci.Type = RSToolKit.ReportService.ItemTypeEnum.Report Or ci.Type = RSToolKit.ReportService.ItemTypeEnum.LinkedReport Then
                f.Report = ci.Path
                ' The viewer gets the server's web service address as a Uri and the report by its
                ' catalog path.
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
            ' Only reports and linked reports open the definition viewer. Other selected types do
            ' nothing.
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
            ' The selected tree node's tag is cast to CatalogItem, so this expects an item node
            ' rather than a server node.
            Dim ci As ReportService.CatalogItem = CType(Me.tvReportServer.SelectedNode.Tag, RSToolKit.ReportService.CatalogItem)

            Dim ServerObj As ReportServer = frm.ReportServer

            Dim destFolder As String = frm.Item.Path
            ' A root-folder pick in frmMove has no Path, which is read as "/".
            If IsNothing(destFolder) Then
                destFolder = "/"
            End If
            Try
                CopyItem(ServerObj, ci, destFolder)
            Catch ex As Exception
                ShowException("An error occured while copying elements", ex)
                UpdateTV()
            End Try
            UpdateTV()
        End If
    End Sub

    Private Sub lvReports_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvReports.MouseDoubleClick
        Dim ci As RSToolKit.ReportService.CatalogItem = CType(Me.lvReports.SelectedItems(0).Tag, RSToolKit.ReportService.CatalogItem)
        If ci.Type = RSToolKit.ReportService.ItemTypeEnum.Folder Then
            ' Find searches node keys at every depth, so this expects tree nodes keyed by catalog
            ' path. The first match becomes the selected folder.
            tvReportServer.SelectedNode = tvReportServer.Nodes.Find(ci.Path, True)(0)
            SetActualRS()
        End If

    End Sub

    Private Sub frmExplorer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AddServer(FormStartPosition.CenterScreen)
    End Sub

    ''' <summary>
    ''' Joins a parent catalog path and a name with one "/": "/A/" or "/A" with "B" gives "/A/B", and
    ''' "/" with "B" gives "/B".
    ''' </summary>
    Private Function PathCombine(ByVal Parent As String, ByVal Name As String) As String
        ' TrimEnd removes every trailing "/", so "/A//" with "B" also gives "/A/B".
        Return Parent.TrimEnd("/"c) & "/" & Name
    End Function

End Class
