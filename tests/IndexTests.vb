''' <summary>
''' ReindexServer's find-or-insert of servers, reports and fields and its re-index of a changed report, and the
''' explorer's column search over the index.
''' </summary>
<Collection("Servers")>
Public Class IndexTests
    Inherits Fixtures

    ''' <summary>
    ''' Single fails when the path was stored zero times or more than once, so every lookup also
    ''' guards against duplicate report rows.
    ''' </summary>
    Private Shared Function ReportRow(ByVal path As String) As DataRow
        Return Servers.Db("SELECT * FROM Reports WHERE Path = @p0", path).Rows.Cast(Of DataRow).Single()
    End Function

    ''' <summary>
    ''' Lists the column names stored in Fields under the report's ReportID.
    ''' </summary>
    Private Shared Function Columns(ByVal path As String) As String()
        Return Servers.Db("SELECT ColumnName FROM Fields WHERE ReportID = @p0", ReportRow(path)("ReportID")).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
    End Function

    ''' <summary>Indexes server A; a database error would show a dialog.</summary>
    Private Shared Sub Index()
        Using d As New Dialogs
            Call New ReindexServer(Servers.A).Start()
            d.Verify()
        End Using
    End Sub

    <Fact>
    Public Sub Second_run_finds_server_report_and_fields_instead_of_adding_them()
        Dim path As String = Servers.Report(Servers.A, Servers.Folder(Servers.A), "Ix1", Rdl("Ix1", "FoiA", "FoiB"))
        Index()
        ' The stored time is not older than the server's (the stored text has no fractions of a second), so the
        ' report counts as unchanged.
        Servers.Db("UPDATE Reports SET ModifiedDate = @p0 WHERE Path = @p1", Servers.Item(Servers.A, path).ModifiedDate.AddSeconds(1).ToString, path)
        Index()
        ' One ReportServer row for the URL shows that the second run found the server instead of
        ' inserting it again.
        Assert.Equal(1, Servers.Db("SELECT * FROM ReportServer WHERE URL = @p0", Servers.A.URL).Rows.Count)
        Assert.Equal(Servers.Item(Servers.A, path).ID, ReportRow(path)("ReportGUID"))
        ' The comparison ignores order, and exactly two names shows that the unchanged report's
        ' fields were not added a second time.
        Assert.Equal({"FoiA", "FoiB"}, Columns(path).OrderBy(Function(c) c))
    End Sub

    <Fact>
    Public Sub Database_error_on_one_report_leaves_the_next_reports_indexed()
        Dim folder As String = Servers.Folder(Servers.A)
        Servers.Report(Servers.A, folder, "Ix4a", Rdl("Ix4a", "Refused"))
        Dim path As String = Servers.Report(Servers.A, folder, "Ix4b", Rdl("Ix4b", "Accepted"))
        ' The trigger aborts any insert of a field named Refused, so indexing Ix4a fails inside
        ' the database while Ix4b stays valid.
        Servers.Db("CREATE TRIGGER RefuseField BEFORE INSERT ON Fields WHEN NEW.ColumnName = 'Refused' BEGIN SELECT RAISE(ABORT, 'refused'); END")
        Try
            Using d As New Dialogs
                ' One error dialog is expected, from the refused report.
                d.Error()
                Call New ReindexServer(Servers.A).Start()
                d.Verify()
            End Using
        Finally
            Servers.Db("DROP TRIGGER RefuseField")
        End Try
        ' Ix4b's field is stored even though another report failed during the same run.
        Assert.Equal({"Accepted"}, Columns(path))
    End Sub

    <Fact>
    Public Sub Report_changed_on_the_day_it_was_indexed_is_updated_and_its_fields_replaced()
        Dim path As String = Servers.Report(Servers.A, Servers.Folder(Servers.A), "Ix2", Rdl("Ix2", "OldColumn"))
        Index()
        ' The report changes on the server on the day it was indexed.
        Servers.Report(Servers.A, path.Substring(0, path.LastIndexOf("/")), "Ix2", Rdl("Ix2", "NewColumn"))
        Index()
        ' The stored date is text and must equal the server's new ModifiedDate as ToString renders
        ' it.
        Assert.Equal(Servers.Item(Servers.A, path).ModifiedDate.ToString, ReportRow(path)("ModifiedDate"))
        ' Only NewColumn is left, so the old fields were replaced rather than appended.
        Assert.Equal({"NewColumn"}, Columns(path))
    End Sub

    <Fact>
    Public Sub Column_search_matches_filter_anywhere_in_column_name()
        Dim path As String = Servers.Report(Servers.A, Servers.Folder(Servers.A), "Ix3", Rdl("Ix3", "LikeCustomerName", "LikeOrderID"))
        Index()
        Dim e As frmExplorer = Track(New frmExplorer)
        Dim found = Function(filter As String) As String()
                        ' Calls the form's SearchTables and reads its grid, keeping only rows for
                        ' this report, since the index also holds other tests' reports.
                        Invoke(e, "SearchTables", filter)
                        Return CType(Member(e, "dgvSearch").DataSource, DataTable).Rows.Cast(Of DataRow).Where(Function(r) r("Path").Equals(path)).Select(Function(r) CStr(r("ColumnName"))).ToArray()
                    End Function
        ' "ikeCustom" occurs in the middle of the name, so only a search that matches anywhere in
        ' the column name finds it.
        Assert.Equal({"LikeCustomerName"}, found("ikeCustom"))
        ' An empty filter matches every column of the report.
        Assert.Equal({"LikeCustomerName", "LikeOrderID"}, found("").OrderBy(Function(c) c))
    End Sub
End Class
