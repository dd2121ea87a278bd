' Searches and maintains an SQL Server Compact index of report servers, reports and their fields,
' and drives a background reindex. Searching by column fills the dgvSearch grid from a three-table
' join, and searching by report fills lvReports from Search. The ssmColumns and ssmReport menu
' items act as a mode switch that the search button reads to choose between the two. The shared
' Connection is opened and closed within each operation.
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports MSReportViewer2008 = Microsoft.Reporting.WinForms
Imports System.Xml.Serialization
Imports System.Data.SqlServerCe
Imports System.ComponentModel

Partial Public Class frmExplorer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fields is emptied before Reports, and Reports before ReportServer. This follows the ReportID
    ''' and ServerID links used in SearchTables, so no row is left pointing at a deleted parent if
    ''' those links are enforced.
    ''' </summary>
    Private Sub ClearServer()
        Dim Cmd As New SqlCeCommand
        Cmd.Connection = Connection
        Connection.Open()
        Cmd.CommandText = "DELETE FROM Fields"
        Cmd.ExecuteNonQuery()
        Cmd.CommandText = "DELETE FROM Reports"
        Cmd.ExecuteNonQuery()
        Cmd.CommandText = "DELETE FROM ReportServer"
        Cmd.ExecuteNonQuery()
        Connection.Close()
    End Sub

    ''' <summary>
    ''' Binds the grid to a fresh DataTable on each call, so earlier results are replaced rather
    ''' than appended. DISTINCT collapses identical rows from the join.
    ''' </summary>
    Private Sub SearchTables(ByVal Filter As String)
        Try
        Dim RptTbl As New DataTable("Fields")

        Dim SrcSql As String = "SELECT	DISTINCT ReportServer.URL, Reports.ReportGUID, " & _
                               "Reports.Path, Reports.ReportName, Fields.DataSet, " & _
                               "Fields.DataSource , Fields.[Schema], " & _
                               "Fields.ColumnOwner, Fields.ColumnName, Fields.TypeName " & _
                               "FROM ReportServer INNER JOIN Reports " & _
                               "ON ReportServer.ServerID = Reports.ServerID INNER JOIN Fields " & _
                               "ON Reports.ReportID = Fields.ReportID " & _
                               "WHERE Fields.ColumnName LIKE @Filter"

        Dim ColSrcCmd As New SqlCeCommand(SrcSql, Connection)
        ' The filter is wrapped in % wildcards, so "Cust" matches "CustomerID" and "OldCustomer".
        ' An empty filter becomes "%%" and matches every non-null column name. Any % or _ typed by
        ' the user still acts as a wildcard.
        ColSrcCmd.Parameters.Add(New SqlCeParameter("@Filter", "%" & Filter & "%"))
        Dim ColSrcAdapter As New SqlCeDataAdapter(ColSrcCmd)
        ColSrcAdapter.Fill(RptTbl)
        dgvSearch.DataSource = RptTbl
        Connection.Close()
        Catch sce As SqlCeException
            ShowException("SqlCeException", sce)
        Catch ex As Exception
            ShowException("Exception", ex)
        End Try
    End Sub


    Private Sub ssmReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ssmReport.Click
        Try
        ' An empty search box skips the report search but still switches the mode below.
        If Not txtSearch.Text = "" Then
            lvReports.Items.Clear()
            lvReports.Items.AddRange(Search(txtSearch.Text))
        End If
        ssmReport.Checked = True
        ' Keeps the two search modes mutually exclusive for tssbSearch_ButtonClick.
        ssmColumns.Checked = Not ssmReport.Checked
        Catch ex As Exception
            ShowException("An error occured.", ex)
        End Try
    End Sub

    Private Sub IndexServerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexServerToolStripMenuItem.Click
        Dim frm As New frmReindex
        frm.Server = Me.ActualRS
        frm.ShowDialog()
    End Sub

    Private Sub ssmColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ssmColumns.Click
        SearchTables(txtSearch.Text)
        TabControl.SelectedTab = tpSearch
        ssmColumns.Checked = True
        ssmReport.Checked = Not ssmColumns.Checked
    End Sub

   Private Enum ExportEnum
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

    Private Sub bwIndexer_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwIndexer.DoWork
        ' DoWork runs on a worker thread, so the status label is updated through BeginInvoke on
        ' the UI thread.
        BeginInvoke(New MethodInvoker(Sub() tslIndex.Text = "Indexing ReportSever has started..."))
        ReIndex.Start()
    End Sub

    Private Sub bwIndexer_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwIndexer.RunWorkerCompleted
        ' While ReIndex.Count is below RS.Count, ReIndex is pointed at RS again and the worker is
        ' restarted for another pass.
        If ReIndex.Count < RS.Count Then
            ReIndex.Server = RS
            bwIndexer.RunWorkerAsync()
        End If
        tslIndex.Text = "Indexing ReportSever finished."
    End Sub

    Private Sub tssbSearch_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tssbSearch.ButtonClick
        ' Select Case True runs the first case whose menu item is checked, so column search wins
        ' if both are checked.
        Select Case True
            Case ssmColumns.Checked
                SearchTables(txtSearch.Text)
                TabControl.SelectedTab = tpSearch
            Case ssmReport.Checked
                    If Not txtSearch.Text = "" Then
                        lvReports.Items.Clear()
                        lvReports.Items.AddRange(Search(txtSearch.Text))
                        TabControl.SelectedTab = tpBrowser
                    End If
        End Select
    End Sub

    Private Sub dgvSearch_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSearch.CellContentDoubleClick

    End Sub

End Class
