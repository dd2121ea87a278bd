Imports RSToolKit.ReportService

''' <summary>
''' ReportInfo's tables, read from a definition stored on the stand-in server: data sources, queries, security and
''' fields (data fields, ColumnExpression, rd:TypeName matching, quotes in names).
''' </summary>
<Collection("Servers")>
Public Class ReportInfoTests
    Inherits Fixtures

    ''' <summary>
    ''' Wraps the body in a Report element declaring the 2005 report-definition namespace and the rd
    ''' designer namespace, uploads it as UTF-8 into a fresh folder, and builds ReportInfo from the
    ''' server's catalog item.
    ''' </summary>
    Private Shared Function Load(ByVal body As String) As ReportInfo
        Dim root As String = Servers.Folder(Servers.A)
        Dim x As String = "<Report xmlns=""http://schemas.microsoft.com/sqlserver/reporting/2005/01/reportdefinition"" xmlns:rd=""http://schemas.microsoft.com/SQLServer/reporting/reportdesigner"">" & body & "</Report>"
        Dim path As String = Servers.Report(Servers.A, root, "Info", Text.Encoding.UTF8.GetBytes(x))
        Return New ReportInfo(Servers.A, Servers.Item(Servers.A, path))
    End Function

    Private Shared Function Rows(ByVal t As DataTable) As String()
        ' Joins each row's values with "|" and shows DBNull as "-", so a row (Other, Ware, DBNull,
        ' DBNull, Id, System.Decimal) becomes "Other|Ware|-|-|Id|System.Decimal".
        Return t.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) If(IsDBNull(v), "-", v.ToString)))).ToArray()
    End Function

    ''' <summary>
    ''' The command text is always "SELECT " plus the source name, giving the queries table a known
    ''' value; query adds extra markup, such as a ColumnExpression, inside Query.
    ''' </summary>
    Private Shared Function DataSet(ByVal name As String, ByVal source As String, ByVal fields As String, Optional ByVal query As String = "") As String
        Return "<DataSet Name=""" & name & """><Query><DataSourceName>" & source & "</DataSourceName><CommandText>SELECT " & source & "</CommandText>" & query &
            "</Query><Fields>" & fields & "</Fields></DataSet>"
    End Function

    Private Shared Function Field(ByVal name As String, ByVal type As String) As String
        ' Each field's DataField repeats its name, and its type is given in rd:TypeName.
        Return "<Field Name=""" & name & """><DataField>" & name & "</DataField><rd:TypeName>" & type & "</rd:TypeName></Field>"
    End Function

    <Fact>
    Public Sub Data_sources_queries_and_security_are_listed()
        Dim info As ReportInfo = Load("<DataSources>" &
            "<DataSource Name=""Shop""><ConnectionProperties><DataProvider>SQL</DataProvider><ConnectString>Data Source=a</ConnectString></ConnectionProperties></DataSource>" &
            "<DataSource Name=""Ware""><ConnectionProperties><DataProvider>OLEDB</DataProvider><ConnectString>Provider=b</ConnectString></ConnectionProperties></DataSource>" &
            "</DataSources><DataSets>" & DataSet("Orders", "Shop", "") & DataSet("Stock", "Ware", "") & "</DataSets>")
        ' Two roles on one user show that the security table joins role names with ", ".
        Servers.A.ws.SetPolicies(info.Path, {New Policy With {.GroupUserName = "alice", .Roles = {New Role With {.Name = "Browser"}, New Role With {.Name = "Publisher"}}}})
        ' Each data source row holds the name, the provider and the connect string.
        Assert.Equal({"Shop|SQL|Data Source=a", "Ware|OLEDB|Provider=b"}, Rows(info.GetDataSourcesDataTable()))
        Assert.Equal({"Orders|Shop|SELECT Shop", "Stock|Ware|SELECT Ware"}, Rows(info.GetQueriesDataTable()))
        Assert.Equal({"alice|Browser, Publisher"}, Rows(info.GetSecurityDataTable()))
    End Sub

    <Fact>
    Public Sub Fields_take_data_set_and_source_and_types_matched_by_name_with_quotes()
        Dim info As ReportInfo = Load("<DataSets>" &
            DataSet("O'Brien's", "Shop", Field("Cust'Name", "System.String") & Field("Id", "System.Int32")) &
            DataSet("Other", "Ware", Field("Id", "System.Decimal") & Field("Dup", "System.String") & Field("Dup", "System.String")) &
            "</DataSets>")
        ' Names with apostrophes come through unchanged; Id carries its own type in each data set,
        ' so types are matched per data set; of the two Dup fields, only the first gets a type.
        Assert.Equal({"O'Brien's|Shop|-|-|Cust'Name|System.String", "O'Brien's|Shop|-|-|Id|System.Int32",
                      "Other|Ware|-|-|Id|System.Decimal", "Other|Ware|-|-|Dup|System.String", "Other|Ware|-|-|Dup|-"}, Rows(info.GetFieldsDataTable()))
    End Sub

    <Fact>
    Public Sub ColumnExpression_replaces_data_fields_until_next_data_set()
        Dim info As ReportInfo = Load("<DataSets>" &
            DataSet("Model", "Shop", Field("Total", "System.Decimal") & Field("Extra", "System.String"), "<ColumnExpression Schema=""dbo"" ColumnOwner=""Orders"" ColumnName=""Total"" />") &
            DataSet("Plain", "Shop", Field("Qty", "System.Int32")) &
            "</DataSets>")
        ' In Model, the ColumnExpression supplies schema dbo, owner Orders and column Total, and
        ' Extra is not listed; Plain, the next data set, is back to plain data fields with "-" for
        ' schema and owner.
        Assert.Equal({"Model|Shop|dbo|Orders|Total|System.Decimal", "Plain|Shop|-|-|Qty|System.Int32"}, Rows(info.GetFieldsDataTable()))
    End Sub
End Class
