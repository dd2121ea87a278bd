' Connects the explorer form's menu items, tree view selection and export controls to form
' methods, each handler making a single call with a fixed argument. ActiveItem returns the
' CatalogItem stored in the Tag of the first selected list item.
Partial Public Class frmExplorer
    Inherits System.Windows.Forms.Form

    Public ReadOnly Property ActiveItem() As RSToolKit.ReportService.CatalogItem
        Get
            ' Needs at least one selected item, or SelectedItems(0) throws; when several are
            ' selected, only the first counts. If Tag is not a CatalogItem, DirectCast throws, and
            ' a Nothing Tag returns Nothing.
            Return DirectCast(Me.lvReports.SelectedItems(0).Tag, RSToolKit.ReportService.CatalogItem)
        End Get
    End Property

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        ' Close raises FormClosing, where handlers can still cancel it.
        Me.Close()
    End Sub

    Private Sub HinzufügenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HinzufügenToolStripMenuItem.Click
        AddServer(FormStartPosition.CenterParent)
    End Sub

    Private Sub tvReportServer_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvReportServer.AfterSelect
        ' AfterSelect also fires when code changes the selected node.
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

    Private Sub AdobePDFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvAdobePDF.Click
        Export(ExportEnum.PDF)
    End Sub

    Private Sub MicrosoftExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvExcel.Click
        Export(ExportEnum.EXCEL)
    End Sub

    Private Sub TIFFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvTIFF.Click
        ' TIFF maps to ExportEnum.IMAGE. These handlers are bound through Handles to the lv
        ' controls, not to menu items.
        Export(ExportEnum.IMAGE)
    End Sub

    Private Sub HTML32ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvHTML3.Click
        Export(ExportEnum.HTML3)
    End Sub

End Class
