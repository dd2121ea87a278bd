Imports System.Web.Services.Protocols
Public Class frmProperties

#Region "Properties"

    ''' <summary>
    ''' Write-only. The form keeps the reference and uses its ws proxy for every server call.
    ''' </summary>
    Public WriteOnly Property ReportServer() As ReportServer
        Set(ByVal value As ReportServer)
            RS = value
        End Set
    End Property

    Public WriteOnly Property CatalogItem() As ReportService.CatalogItem
        Set(ByVal value As ReportService.CatalogItem)
            CI = value
        End Set
    End Property

#End Region

#Region "Fields"

    ''' <summary>
    ''' Both CI and RS must be set through the properties before the form loads, because Load and
    ''' every handler dereference them.
    ''' </summary>
    Private CI As ReportService.CatalogItem

    Private RS As ReportServer

#End Region

#Region "Events"

#End Region

#Region "EventHandlers"

    ''' <summary>
    ''' Event is raised when the form is loaded.
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">Eventargs. Raised by the system.</param>
    ''' <remarks></remarks>
    Private Sub frmProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Update the labels
        UpdateLabels()

        ' Delete the tabs if they are not loaded for the specific object
        With CI
            ' DataSource and Folder items keep only the Generic tab. Reports get all tabs filled.
            ' LinkedReport, Resource and Unknown keep every tab, but their lists stay empty.
            Select Case .Type
                Case ReportService.ItemTypeEnum.DataSource ' If DataSource
                    TabControl1.TabPages.Remove(TabControl1.TabPages("tpSicherheit"))
                    TabControl1.TabPages.Remove(TabControl1.TabPages("tpSnapshots"))
                    ' The key differs in case from the page name "tpDataSource". TabPages looks up
                    ' keys without regard to case, so the page is still found.
                    TabControl1.TabPages.Remove(TabControl1.TabPages("tpDatasource"))
                    TabControl1.TabPages.Remove(TabControl1.TabPages("tpParameter"))

                Case ReportService.ItemTypeEnum.Folder ' If Folder
                    TabControl1.TabPages.Remove(TabControl1.TabPages("tpSnapshots"))
                    TabControl1.TabPages.Remove(TabControl1.TabPages("tpDatasource"))
                    TabControl1.TabPages.Remove(TabControl1.TabPages("tpParameter"))
                    TabControl1.TabPages.Remove(TabControl1.TabPages("tpSicherheit"))

                Case ReportService.ItemTypeEnum.LinkedReport

                Case ReportService.ItemTypeEnum.Report ' If Report
                    ' None of the Fill methods catch errors, so a failing web service call stops
                    ' the remaining fills.
                    FillSnapshots()
                    FillSecurity()
                    FillDataSource()
                    FillParameter()

                Case ReportService.ItemTypeEnum.Resource

                Case ReportService.ItemTypeEnum.Unknown

            End Select

        End With
    End Sub

    ''' <summary>
    ''' Event is raised when the OK Button is clicked.
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">Eventargs. Raised by the system.</param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' If the update was performed successfully, the dialog result is set to OK
        If UpdateItem() = True Then Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Event is raised when the Cancel button is clicked.
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">Eventargs. Raised by the system.</param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The dialog result is set to cancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

#Region "Methods"


    ''' <summary>
    ''' Updates the labels.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateLabels()
        ' Only process the labels if the item is from the correct type.
        If CI.Type = ReportService.ItemTypeEnum.Report Or _
        CI.Type = ReportService.ItemTypeEnum.DataSource Or _
        CI.Type = ReportService.ItemTypeEnum.Folder Then

            ' Update the generic properties.
            txtCreatedBy.Text = IsNull(CI.CreatedBy)
            txtCreatedAt.Text = IsNull(CI.CreationDate)

            ' Update the description
            txtBeschreibung.Text = IsNull(CI.Description)

            ' Set visibility
            If IsNull(CI.Hidden) = "True" Then
                cbVersteckt.Checked = True
            Else
                cbVersteckt.Checked = False
            End If

            ' Update the ID
            txtID.Text = "{" & IsNull(CI.ID) & "}"

            ' Update the modifications
            txtModifiedBy.Text = IsNull(CI.ModifiedBy)
            txtModifiedAt.Text = IsNull(CI.ModifiedDate)

            ' Update the name
            txtName.Text = IsNull(CI.Name)

            ' Update the path
            txtPath.Text = IsNull(CI.Path)
            tTip.SetToolTip(txtPath, txtPath.Text)

            ' Update the filesize
            If IsNumeric(IsNull(CI.Size)) Then
                ' Calculate the filesize
                ' ... in Kilobytes
                txtFilesize.Text = FormatNumber(CI.Size / 1024, 2).ToString & " KB"
            Else
                ' Any non-numeric size, including "n/a", is shown as it is.
                txtFilesize.Text = IsNull(CI.Size)
            End If

            ' Update the type
            txtDatatype.Text = IsNull(CI.Type)

        End If

    End Sub

    ''' <summary>
    ''' FillBox will fill the listbox.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillSnapshots()
        Dim item As ListViewItem
        Dim Snapshot As ReportService.ReportHistorySnapshot

        ' Check the Item Type
        If CI.Type = ReportService.ItemTypeEnum.Report Or _
        CI.Type = ReportService.ItemTypeEnum.LinkedReport Then

            ' Clear the listbox
            lvSnapshots.Items.Clear()


            ' Check if snapshots are available ...
            If RS.ws.ListReportHistory(CI.Path).Length > 0 Then
                ' Itereate through all the snapshots and fill the ListViewItem 
                ' with the value that is important for an user. 
                For Each Snapshot In RS.ws.ListReportHistory(CI.Path)
                    item = New ListViewItem
                    ' The date is converted to text in the current culture's default format.
                    item.Text = Snapshot.CreationDate
                    ' The delete and export handlers read the snapshot back from Tag.
                    item.Tag = Snapshot
                    item.SubItems.Add(FormatNumber(Snapshot.Size / 1024, 2) & " KB")
                    item.SubItems.Add(Snapshot.HistoryID)
                    item.ImageKey = "Snapshot"
                    lvSnapshots.Items.Add(item)
                Next
            Else
                ' This placeholder carries no Tag, so it does not stand for a snapshot in the
                ' delete and export handlers.
                lvSnapshots.Items.Add("No items available")
            End If

        Else ' If the item is not a report, delete the snapshot tab.

            ' Delete the tab Snapshots
            TabControl1.TabPages.Remove(TabControl1.TabPages("tpSnapshots"))
        End If

    End Sub

    ''' <summary>
    ''' FillSecurity will list the policies of the Item
    ''' </summary>
    ''' <remarks>FillSecurity loops trough all the policies and adds
    ''' them to the listview.</remarks>
    Private Sub FillSecurity()
        'Get each policy and add them the ListView  
        lvSecurity.Items.Clear()

        'Check the Item Type
        If CI.Type = ReportService.ItemTypeEnum.Report Or _
        CI.Type = ReportService.ItemTypeEnum.LinkedReport Then

            Dim Security As ReportService.Policy()
            Security = RS.ws.GetPolicies(CI.Path, True)

            For i As Integer = 0 To Security.Length - 1
                Dim Policy As New ListViewItem
                ' Button1_Click finds the policy to remove by matching this text against
                ' GroupUserName.
                Policy.Name = Security(i).GroupUserName.ToString
                Policy.Text = Security(i).GroupUserName.ToString
                Policy.ImageKey = "User"
                lvSecurity.Items.Add(Policy)
            Next

        Else
            lvSecurity.Items.Add("No items available")
        End If

    End Sub

    ''' <summary>
    ''' FillDataSource will fill the datasource tab.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillDataSource()
        If CI.Type = ReportService.ItemTypeEnum.Report Or _
       CI.Type = ReportService.ItemTypeEnum.LinkedReport Then
            Dim Permissions As String()
            Dim Datasource As ReportService.DataSource()
            Permissions = RS.ws.GetPermissions(CI.Path)

            ' lvDataSource sorts ascending, so the names appear by name and not in server order.
            Datasource = RS.ws.GetItemDataSources(CI.Path)

            ' Add the datasources
            For i As Integer = 0 To Datasource.Length - 1
                Dim item As New ListViewItem
                item.Name = Datasource(i).Name
                item.Text = Datasource(i).Name
                item.Tag = Datasource(i)
                item.ImageKey = "Database"
                lvDataSource.Items.Add(item)
            Next

        Else
            lvDataSource.Items.Add("No items available")
        End If
    End Sub

    ''' <summary>
    ''' FillParameter will fill the parameter tab.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillParameter()
        If CI.Type = ReportService.ItemTypeEnum.Report Or _
       CI.Type = ReportService.ItemTypeEnum.LinkedReport Then

            Dim Permissions As String()
            Dim Parameters As ReportService.ReportParameter()
            Permissions = RS.ws.GetPermissions(CI.Path)

            ' Only the parameter definitions are requested. No history ID or values are passed,
            ' and the request is not for rendering.
            Parameters = RS.ws.GetReportParameters(CI.Path, Nothing, False, Nothing, Nothing)

            ' Add the parameters
            For i As Integer = 0 To Parameters.Length - 1
                Dim item As New ListViewItem
                item.Name = Parameters(i).Name
                item.Text = Parameters(i).Name
                ' Type, Nullable and State are shown as their ToString text.
                item.SubItems.Add(Parameters(i).Type.ToString)
                item.SubItems.Add(Parameters(i).Nullable.ToString)
                item.SubItems.Add(Parameters(i).State.ToString)
                item.ImageKey = "Parameter"
                lvParameter.Items.Add(item)
            Next

        Else
            lvParameter.Items.Add("No items available")
        End If
    End Sub

    ''' <summary>
    ''' Checks if a property is null. Returns null if so.
    ''' </summary>
    ''' <param name="Value">The value to validate.</param>
    ''' <returns>Returns a string. Either the value or n/a</returns>
    ''' <remarks></remarks>
    Private Function IsNull(ByVal Value As Object) As String
        ' Nothing and DBNull both become "n/a". Everything else is shown through ToString, so
        ' dates and enums use their default text.
        If IsDBNull(Value) = False Then
            If IsNothing(Value) = False Then
                Return Value.ToString
            Else
                Return "n/a"
            End If
        Else
            Return "n/a"
        End If
    End Function

    ''' <summary>
    ''' Event is raised when the New Snapshot button is clicked.
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">EventArgs. Raised by the system.</param>
    ''' <remarks>Takes a new snapshot of the selected report.</remarks>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If CI.Type = ReportService.ItemTypeEnum.Report Or _
        CI.Type = ReportService.ItemTypeEnum.LinkedReport Then
            Try
                ' The list is reloaded only when creation succeeds. On failure it stays as it was.
                RS.ws.CreateReportHistorySnapshot(CI.Path, Nothing)
                FillSnapshots()
            Catch ex As Exception
                MsgBox("Ein Snapshot konnte nicht erstellt werden.", MsgBoxStyle.Critical, "Fehler")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Event is raised when the Delete Snapshot buttun is clicked.
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">EventArgs. Raised by the system</param>
    ''' <remarks></remarks>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If CI.Type = ReportService.ItemTypeEnum.Report Or _
       CI.Type = ReportService.ItemTypeEnum.LinkedReport Then
            Try
                ' Snapshots are deleted one at a time. If one fails, the earlier ones are already
                ' gone and the list is not reloaded.
                For Each item As ListViewItem In lvSnapshots.SelectedItems
                    Dim Snapshot As ReportService.ReportHistorySnapshot
                    Snapshot = item.Tag
                    RS.ws.DeleteReportHistorySnapshot(CI.Path, Snapshot.HistoryID)
                Next
                FillSnapshots()
            Catch ex As Exception
                ' The message depends on how many items are selected. The selection is unchanged
                ' when the error is caught.
                If lvSnapshots.SelectedItems.Count = 1 Then
                    MsgBox("Der Snapshot konnte nicht gelöscht werden.", MsgBoxStyle.Critical, "Fehler")
                Else
                    MsgBox("Die Snapshots konnten nicht gelöscht werden.", MsgBoxStyle.Critical, "Fehler")
                End If
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Event raised when an item is chosed to export as AdobePDF
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">EventArgs. Raied by the system</param>
    ''' <remarks>This event calls the export function. 
    '''ExportEnum is used to specify the type of export</remarks>
    Private Sub lvAdobePDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvAdobePDF.Click
        Me.Export(ExportEnum.PDF)
    End Sub

    ''' <summary>
    ''' Event raised when an item is chosed to export as a Excel sheet
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system</param>
    ''' <param name="e">Eventargs. Raised by the system</param>
    ''' <remarks>This event calls the export function. 
    '''ExportEnum is used to specify the type of export</remarks>
    Private Sub lvExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvExcel.Click
        Export(ExportEnum.EXCEL)
    End Sub

    ''' <summary>
    ''' Event raised when an item is chosen to export as a TIFF Image
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">EventArgs. Raised by the system.</param>
    ''' <remarks>This event calls the export function. 
    '''ExportEnum is used to specify the type of export</remarks>
    Private Sub lvTIFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvTIFF.Click
        Export(ExportEnum.IMAGE)
    End Sub

    ''' <summary>
    ''' Event raised when an item is chosen to export as a HTML 3.2 file
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">EventsArgs. Raised by the system.</param>
    ''' <remarks>This event calls the export function. 
    '''ExportEnum is used to specify the type of export</remarks>
    Private Sub lvHTML3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvHTML3.Click
        Export(ExportEnum.HTML3)
    End Sub

    ''' <summary>
    ''' Event raised when an item is chosen to export as a HTML 4.0 file
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">Eventargs. Raised by the system.</param>
    ''' <remarks>This event calls the export function. 
    '''ExportEnum is used to specify the type of export</remarks>
    Private Sub lvHTML4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvHTML4.Click
        Export(ExportEnum.HTML4)
    End Sub

    ''' <summary>
    ''' Event raised when an item is chosen to export as a CSV file
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">EventArgs. Raised by the system.</param>
    ''' <remarks>This event calls the export function. 
    '''ExportEnum is used to specify the type of export</remarks>
    Private Sub lvCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvCSV.Click
        Export(ExportEnum.CSV)
    End Sub

    ''' <summary>
    ''' Event is raised when an item is chosen to export as XML file
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">EventArgs. Raised by the system.</param>
    ''' <remarks>This event calls the export function. 
    '''ExportEnum is used to specify the type of export</remarks>
    Private Sub lvXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvXML.Click
        Export(ExportEnum.XML)
    End Sub

    ''' <summary>
    ''' Event is raised when an item is chosen to be exported as a 
    ''' web archive (MHTML) file.
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">EventArgs. Raised by the system.</param>
    ''' <remarks>This event calls the export function. 
    '''ExportEnum is used to specify the type of export</remarks>
    Private Sub lvWebArchiv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvWebArchiv.Click
        Export(ExportEnum.MHTML)
    End Sub

    ''' <summary>
    ''' Event is raised when an item is chosen to be exported as a HTML file 
    ''' with the OWC.
    ''' </summary>
    ''' <param name="sender">Sender object. Riased by the system.</param>
    ''' <param name="e">EventArgs. Raised by the system.</param>
    ''' <remarks>This event calls the export function. 
    '''ExportEnum is used to specify the type of export</remarks>
    Private Sub lvHTMLOWC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvHTMLOWC.Click
        Export(ExportEnum.HTMLOWC)
    End Sub

    ''' <summary>
    ''' Exports the selected snapshots in the given format.
    ''' </summary>
    ''' <param name="ExportFormat">The format of the export.</param>
    ''' <remarks>Calls Render for each selected snapshot.</remarks>
    Private Sub Export(ByVal ExportFormat As ExportEnum)
        If CI.Type = ReportService.ItemTypeEnum.Report Or _
       CI.Type = ReportService.ItemTypeEnum.LinkedReport Then
            Try
                For Each item As ListViewItem In lvSnapshots.SelectedItems
                    Dim Snapshot As ReportService.ReportHistorySnapshot
                    Snapshot = item.Tag
                    ' Each selected snapshot opens its own save dialog. Render catches its own
                    ' errors, so this catch only sees failures while reading the snapshot from
                    ' Tag.
                    Render(ExportFormat, Snapshot.HistoryID)
                Next
            Catch ex As Exception
                MsgBox("Der Snapshot konnte nicht exportiert werden.", MsgBoxStyle.Critical, "Fehler")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks for a file name and writes the snapshot to it.
    ''' </summary>
    ''' <param name="ExportFormat">The format of the export.</param>
    ''' <param name="HistoryID">The ID of the snapshot.</param>
    ''' <remarks></remarks>
    Private Sub Render(ByVal ExportFormat As ExportEnum, ByVal HistoryID As String)
        Dim RenderFormat As String
        Dim Result As Byte()
        Dim Stream As System.IO.FileStream
        Try
            RenderFormat = Nothing
            ' Set the filter of the dialog and the format
            Select Case ExportFormat
                Case ExportEnum.CSV
                    sfExport.Filter = "CSV-Datei (*.csv)|*.csv"
                    RenderFormat = "CSV"
                Case ExportEnum.EXCEL
                    sfExport.Filter = "Microsoft Excel (*.xls)|*.xls"
                    RenderFormat = "EXCEL"
                Case ExportEnum.HTMLOWC
                    sfExport.Filter = "HTML Office Web Components (*.html)|*.html"
                    RenderFormat = "HTMLOWC"
                Case ExportEnum.PDF
                    sfExport.Filter = "Adobe Acrobat (*.pdf)|*.pdf"
                    RenderFormat = "PDF"
                Case ExportEnum.XML
                    sfExport.Filter = "XML-Datei (*.xml)|*.xml"
                    RenderFormat = "XML"
                Case ExportEnum.IMAGE
                    sfExport.Filter = "Image (*.tiff)|*.tiff"
                    RenderFormat = "IMAGE"
                Case ExportEnum.MHTML
                    sfExport.Filter = "Web-Archiv (*.mhtml)|*.mhtml"
                    RenderFormat = "MHTML"
                Case ExportEnum.HTML3
                    sfExport.Filter = "HTML 3.2 (*.html)|*.html"
                    RenderFormat = "HTML3.2"
                Case ExportEnum.HTML4
                    sfExport.Filter = "HTML 4.0 (*.html)|*.html"
                    RenderFormat = "HTML4.0"
            End Select

            ' Clearing the name keeps the previous export's file name from being offered again.
            sfExport.FileName = ""
            If sfExport.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim RenderService As New ReportExecution.ReportExecutionService
                RenderService.Url = RS.URL.Replace("ReportService2005.asmx", "ReportExecution2005.asmx")
                RenderService.Credentials = RS.ws.Credentials
                RenderService.LoadReport(CI.Path, HistoryID)
                Result = RenderService.Render(RenderFormat, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                ' Write the result into the file
                Stream = System.IO.File.Create(sfExport.FileName)
                Using Stream
                    Stream.Write(Result, 0, Result.Length)
                End Using
            End If
        Catch ex As Exception
            ' The error is shown and not rethrown, so Export carries on with the next selected
            ' snapshot.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Event is raised when the delete snapshot option is chosen from the 
    ''' context menu.
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">Eventargs. Raised by the system.</param>
    ''' <remarks></remarks>
    Private Sub LöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LöschenToolStripMenuItem.Click
        If CI.Type = ReportService.ItemTypeEnum.Report Or _
       CI.Type = ReportService.ItemTypeEnum.LinkedReport Then
            Try
                ' This handler does the same as the Delete button, but always shows the singular
                ' message.
                For Each item As ListViewItem In lvSnapshots.SelectedItems
                    Dim Snapshot As ReportService.ReportHistorySnapshot
                    Snapshot = item.Tag
                    RS.ws.DeleteReportHistorySnapshot(CI.Path, Snapshot.HistoryID)
                Next
                FillSnapshots()
            Catch ex As Exception
                MsgBox("The snapshot could not be deleted.", MsgBoxStyle.Critical, "Error")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Event is raised when an element is clicked in the context menu. 
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">EventArgs. Raised by the system.</param>
    ''' <remarks></remarks>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpdateItem()
    End Sub

    ''' <summary>
    ''' Method will update the item.
    ''' </summary>
    ''' <remarks>Method will update the item on the server.</remarks>
    Private Function UpdateItem() As Boolean
        ' Success becomes True only if both SetProperties calls complete. Otherwise btnOK leaves
        ' the dialog open.
        Dim Success As Boolean = False

        Dim Eigenschaften As ReportService.Property()
        Dim Pfad As String
        ' Get the path and the properties
        Eigenschaften = New ReportService.Property(0) {}
        Pfad = CI.Path
        ' Exceptionhandling is added for handling, when no description is entered.
        ' Otherwise update of the description wouldn't be possible
        Try
            Dim Beschreibung As New ReportService.Property
            ' "n/a" is the text IsNull shows for a missing description. Skipping it keeps that
            ' placeholder from being saved as the description, but it also means a description of
            ' exactly "n/a" is never sent.
            If Not txtBeschreibung.Text = "n/a" Then
                Beschreibung.Name = "Description"
                Beschreibung.Value = txtBeschreibung.Text
                Eigenschaften(0) = Beschreibung
                ' The one-slot array is sent here with the description. Then the same slot is
                ' overwritten with Hidden and sent again, so there are two separate calls.
                RS.ws.SetProperties(Pfad, Eigenschaften)
            End If

            ' Hidden does not need an excetionhandling because it will always contain "true" or "false"
            Dim Hidden As New ReportService.Property
            Hidden.Name = "Hidden"
            ' Hidden is sent on every OK, whether or not the checkbox changed.
            Hidden.Value = cbVersteckt.Checked
            Eigenschaften(0) = Hidden

            ' Updates the item
            RS.ws.SetProperties(Pfad, Eigenschaften)

            ' Sets success to true
            Success = True

        Catch ex As Exception
            ' The exception text is shown first and then a general message. The item may already
            ' carry the new description if only the second call failed.
            MsgBox(ex.ToString)
            MsgBox("Ihre Änderungen konnten nicht übernommen werden.")
            Success = False
        End Try

        ' Return Success. 
        Return Success

    End Function

    ''' <summary>
    ''' Event is raised when the Add Security button id clicked.
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">EventArgs. Raised by the system.</param>
    ''' <remarks></remarks>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Positions form and shows it.
        Dim fP As New frmPolicies
        ' The policies form works on the same server and item. The list is reloaded only when that
        ' form returns OK.
        fP.ReportServer = RS
        fP.Item = CI
        If fP.ShowDialog = Windows.Forms.DialogResult.OK Then
            FillSecurity()
        End If
    End Sub

    ''' <summary>
    ''' Event is raised when the Delet Security button is clicked.
    ''' </summary>
    ''' <param name="sender">Sender object. Raised by the system.</param>
    ''' <param name="e">EventArgs. Raised by the system.</param>
    ''' <remarks>This subroutine will clear the selected policy from the list
    ''' and update it on the server.</remarks>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try
            Dim Security As ReportService.Policy()
            Security = RS.ws.GetPolicies(CI.Path, True)

            ' For each element in the listview
            For Each item As ListViewItem In lvSecurity.SelectedItems

                ' For each element in the Policy
                For n As Integer = 0 To Security.Length - 1

                    ' Check if the listview item has an associated policy
                    If Not IsNothing(Security(n)) Then
                        ' The match uses the ListViewItem text, which FillSecurity set to
                        ' GroupUserName. The "No items available" placeholder matches no policy.
                        Dim Vergleich As Boolean = Security(n).GroupUserName = item.Text

                        ' if the Security(n).GroupUserName = The listview name
                        If Vergleich = True Then

                            ' erase the object. After erasing the object,
                            ' the reference needs to be deleted.
                            Array.Clear(Security, n, 1)

                            ' Only the first policy with that name is cleared for each selected
                            ' item. Cleared slots stay in the array as Nothing until it is
                            ' compacted below.
                            Exit For
                        End If
                    End If
                Next

            Next

            ' Set the new policies
            Dim PolicyN As Integer = 0
            ' The first pass counts the remaining policies to size the new array. For example, 4
            ' policies with 1 removed gives an array of 3.
            For i = 0 To Security.Length - 1
                If Not IsNothing(Security(i)) Then
                    PolicyN = PolicyN + 1
                End If
            Next

            ' Create a policy with less objects
            Dim Pol(PolicyN - 1) As ReportService.Policy

            ' Push the elements into the policy.
            PolicyN = 0
            ' The second pass copies the remaining policies in their original order. If none
            ' remain, Pol has length 0 and the item is sent an empty policy list.
            For i = 0 To Security.Length - 1
                If Not IsNothing(Security(i)) Then
                    Pol(PolicyN) = Security(i)
                    PolicyN = PolicyN + 1
                End If
            Next

            ' Set the new policies on the server
            RS.ws.SetPolicies(CI.Path, Pol)

            ' Update the listview
            FillSecurity()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        MsgBox("Not implemented...", MsgBoxStyle.Information, "RSToolKit BETA Version")
    End Sub

#End Region

#Region "Enum"

    ''' <summary>
    ''' These values are used only to choose the file filter and format text in Render.
    ''' </summary>
    Private Enum ExportEnum As Integer
        XML = 0
        CSV = 1
        IMAGE = 2
        PDF = 3
        HTML4 = 4
        HTML3 = 5
        MHTML = 6
        EXCEL = 7
        HTMLOWC = 8

    End Enum

#End Region
End Class
