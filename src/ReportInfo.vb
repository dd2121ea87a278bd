' Wraps one report catalog item and its downloaded report definition, and turns the definition's
' XML and the item's metadata into DataTables. The constructor builds every table's columns and
' loads the definition through LoadRDL. Each Get...DataTable method clears its table, refills it
' and returns the same instance, so a table handed out earlier changes on the next call. The data
' source, query and field tables come from scanning the parsed XmlDocument element by element,
' while the security table comes from a live policy query to the server. ReindexServer reads the
' metadata properties and the field table to store a report.
Imports System.Xml
Imports System.Data.SqlServerCe
Imports System.IO

Public Class ReportInfo
    Private _Generic As DataTable
    Private _Security As DataTable
    Private _DataSource As DataTable
    Private _Queries As DataTable
    Private _Fields As DataTable
    ''' <summary>
    ''' _CI supplies every metadata property, and _Path is a copy of its path used for the policy
    ''' lookup.
    ''' </summary>
    Private _CI As ReportService.CatalogItem
    Private _Path As String = Nothing
    Private _Server As ReportServer
    ''' <summary>
    ''' Holds the parsed report definition, and stays Nothing when loading fails in the constructor.
    ''' </summary>
    Private oDoc As XmlDocument

#Region "Deklaration DataTables"

    ReadOnly Property ReportServerURL() As String
        Get
            Return _Server.URL.ToString
        End Get
    End Property

    ReadOnly Property ReportServerURI() As Uri
        Get
            Return _Server.URI
        End Get
    End Property

    ReadOnly Property Name() As String
        Get
            Return _CI.Name.ToString
        End Get
    End Property

    ReadOnly Property Path() As String
        Get
            Return _CI.Path.ToString
        End Get
    End Property

    ''' <summary>
    ''' Returns the catalog item's ID as a string, which ReindexServer stores as the report's GUID
    ''' key.
    ''' </summary>
    ReadOnly Property ReportID() As String
        Get
            Return _CI.ID.ToString
        End Get
    End Property

    ReadOnly Property CreationDate() As Date
        Get
            Return _CI.CreationDate
        End Get
    End Property

    ReadOnly Property ModifiedDate() As Date
        Get
            Return _CI.ModifiedDate
        End Get
    End Property

    ReadOnly Property CreatedBy() As String
        Get
            Return _CI.CreatedBy
        End Get
    End Property

    ReadOnly Property ModifiedBy() As String
        Get
            Return _CI.ModifiedBy
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Every column is a string, including the date columns of the generic table, so dates are
    ''' stored as their text form.
    ''' </summary>
    Sub New(ByVal Server As ReportServer, ByVal CatalogItem As ReportService.CatalogItem)
        _Server = Server
        _Path = CatalogItem.Path
        _CI = CatalogItem

        _Generic = New DataTable("Generic")
        _Generic.Columns.Add("ID", Type.GetType("System.String"))
        _Generic.Columns.Add("Path", Type.GetType("System.String"))
        _Generic.Columns.Add("CreatedBy", Type.GetType("System.String"))
        _Generic.Columns.Add("CreatedAt", Type.GetType("System.String"))
        _Generic.Columns.Add("ModifiedBy", Type.GetType("System.String"))
        _Generic.Columns.Add("ModifiedAt", Type.GetType("System.String"))
        _Security = New DataTable("Security")
        _Security.Columns.Add("Username", Type.GetType("System.String"))
        _Security.Columns.Add("Role", Type.GetType("System.String"))
        _DataSource = New DataTable("DataSources")
        _DataSource.Columns.Add("Name", Type.GetType("System.String"))
        _DataSource.Columns.Add("DataProvider", Type.GetType("System.String"))
        _DataSource.Columns.Add("ConnectionString", Type.GetType("System.String"))
        _Queries = New DataTable("Queries")
        _Queries.Columns.Add("DataSet", Type.GetType("System.String"))
        _Queries.Columns.Add("DataSourceName", Type.GetType("System.String"))
        _Queries.Columns.Add("CommandText", Type.GetType("System.String"))
        _Fields = New DataTable("Fields")
        _Fields.Columns.Add("DataSet", Type.GetType("System.String"))
        _Fields.Columns.Add("DataSource", Type.GetType("System.String"))
        _Fields.Columns.Add("Schema", Type.GetType("System.String"))
        _Fields.Columns.Add("ColumnOwner", Type.GetType("System.String"))
        _Fields.Columns.Add("ColumnName", Type.GetType("System.String"))
        _Fields.Columns.Add("TypeName", Type.GetType("System.String"))

        ' Any failure while downloading or parsing is swallowed, leaving oDoc unset.
        ' GetFieldsDataTable catches its own errors, so it still returns its table in that case.
        Try
            LoadRDL(Server.ws.GetReportDefinition(CatalogItem.Path))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Always yields exactly one row that describes the catalog item, and clears the table first so
    ''' repeated calls don't stack rows.
    ''' </summary>
    Public Function GetGenericDataTable() As DataTable
        _Generic.Rows.Clear()
        Dim oRow As DataRow = _Generic.NewRow

        oRow("ID") = _CI.ID
        oRow("Path") = _CI.Path
        oRow("CreatedBy") = _CI.CreatedBy
        oRow("CreatedAt") = _CI.CreationDate
        oRow("ModifiedBy") = _CI.ModifiedBy
        oRow("ModifiedAt") = _CI.ModifiedDate

        _Generic.Rows.Add(oRow)

        Return _Generic
    End Function

    ''' <summary>
    ''' Queries the server on each call and makes one row per policy: the group or user name, and
    ''' its role names joined by commas. For example, roles A and B build "A, B, ", and the
    ''' Substring drops the last two characters to give "A, B".
    ''' </summary>
    Public Function GetSecurityDataTable() As DataTable
        Dim oPolicies() As ReportService.Policy = _Server.ws.GetPolicies(_Path, True)
        Dim Role As String
        Dim oRow As DataRow

        _Security.Rows.Clear()

        For j As Integer = 0 To oPolicies.Length - 1
            oRow = _Security.NewRow()
            oRow(0) = oPolicies(j).GroupUserName.ToString
            Role = Nothing

            For Each oRole As ReportService.Role In oPolicies(j).Roles
                Role += oRole.Name.ToString + ", "
            Next

            oRow(1) = Role.Substring(0, Role.Length - 2)
            _Security.Rows.Add(oRow)
        Next

        Return _Security
    End Function

    ''' <summary>
    ''' Starts a row at each DataSource element from its Name attribute, fills it from DataProvider,
    ''' and adds it only when a ConnectString element arrives, so a data source without one gives no
    ''' row. ReadInnerXml returns markup, so an ampersand in a connection string comes back as
    ''' &amp;amp;.
    ''' </summary>
    Public Function GetDataSourcesDataTable() As DataTable
        Dim oRow As DataRow
        Dim Reader As New XmlNodeReader(oDoc)
        _DataSource.Rows.Clear()

        Do While (Reader.Read())
            Select Case Reader.NodeType
                Case XmlNodeType.Element
                    If Reader.Name = "DataSource" Then
                        oRow = _DataSource.NewRow()
                        oRow(0) = Reader.Item("Name").ToString
                    End If
                    If Reader.Name = "DataProvider" Then
                        oRow(1) = Reader.ReadInnerXml()
                    End If
                    If Reader.Name = "ConnectString" Then
                        oRow(2) = Reader.ReadInnerXml()
                        _DataSource.Rows.Add(oRow)
                    End If
            End Select
        Loop

        Return _DataSource
    End Function

    ''' <summary>
    ''' Uses the same pattern as the data sources: DataSet starts a row, DataSourceName fills it,
    ''' and CommandText adds it, so a data set without CommandText adds no row. Command text is also
    ''' inner XML, so characters such as &lt; stay escaped.
    ''' </summary>
    Public Function GetQueriesDataTable() As DataTable
        Dim oRow As DataRow
        Dim Reader As New XmlNodeReader(oDoc)
        _Queries.Rows.Clear()

        Do While (Reader.Read())
            Select Case Reader.NodeType
                Case XmlNodeType.Element
                    If Reader.Name = "DataSet" Then
                        oRow = _Queries.NewRow()
                        oRow.Item("DataSet") = Reader.Item("Name")
                    End If
                    If Reader.Name = "DataSourceName" Then
                        oRow.Item("DataSourceName") = Reader.ReadInnerXml()
                    End If
                    If Reader.Name = "CommandText" Then
                        oRow.Item("CommandText") = Reader.ReadInnerXml()
                        _Queries.Rows.Add(oRow)
                    End If
            End Select
        Loop

        Return _Queries
    End Function

    ''' <summary>
    ''' Keeps the names of the current data set and data source while reading, and makes one row per
    ''' field. In a data set with ColumnExpression elements, those rows carry schema, owner and
    ''' column name, and the flag stops its DataField elements from adding a second, plainer row.
    ''' Otherwise each DataField adds a row with only the column name. The flag resets at each
    ''' DataSet, and any exception stops the scan and returns the rows gathered so far.
    ''' </summary>
    Public Function GetFieldsDataTable() As DataTable
        Try
            Dim Reader As New XmlNodeReader(oDoc)
            Dim oRow As DataRow
            Dim DataSet As String = Nothing
            Dim DataSource As String = Nothing
            Dim ColumnName As String = Nothing
            Dim HasColumnExpression As Boolean = False

            _Fields.Rows.Clear()

            Do While (Reader.Read())
                Select Case Reader.NodeType
                    Case XmlNodeType.Element
                        If Reader.Name = "DataSet" Then
                            DataSet = Reader.Item("Name").ToString
                            HasColumnExpression = False
                        End If
                        If Reader.Name = "DataSourceName" Then
                            DataSource = Reader.ReadInnerXml().ToString
                        End If
                        If Reader.Name = "ColumnExpression" Then
                            HasColumnExpression = True
                            oRow = _Fields.NewRow()
                            oRow.Item("DataSet") = DataSet
                            oRow.Item("DataSource") = DataSource
                            oRow.Item("Schema") = Reader.Item("Schema").ToString
                            oRow.Item("ColumnOwner") = Reader.Item("ColumnOwner").ToString
                            oRow.Item("ColumnName") = Reader.Item("ColumnName").ToString
                            _Fields.Rows.Add(oRow)
                        End If
                        If Reader.Name = "DataField" Then
                            ColumnName = Reader.ReadInnerXml().ToString
                            If Not HasColumnExpression Then
                                oRow = _Fields.NewRow()
                                oRow.Item("DataSet") = DataSet
                                oRow.Item("DataSource") = DataSource
                                oRow.Item("ColumnName") = ColumnName
                                _Fields.Rows.Add(oRow)
                            End If
                        End If
                        If Reader.Name = "rd:TypeName" Then
                            ' Matches rd:TypeName to the latest DataField's column in the current
                            ' data set. Quotes are doubled for the Select filter, so a data set
                            ' named Sales'Q1 becomes 'Sales''Q1'. The element name must carry the
                            ' rd prefix to be seen.
                            Dim FilterString As String = "DataSet = '" & Replace(DataSet, "'", "''") & "' AND ColumnName = '" & Replace(ColumnName, "'", "''") & "'"
                            Dim DataRows() As DataRow = _Fields.Select(FilterString)
                            ' Zero or several matches, as when two DataField elements name the
                            ' same column, leave TypeName empty.
                            If DataRows.Length = 1 Then
                                DataRows(0).Item("TypeName") = Reader.ReadInnerXml().ToString
                            End If
                        End If
                End Select
            Loop
        Catch ex As Exception

        End Try
        Return _Fields
    End Function

    ''' <summary>
    ''' Parses the raw definition bytes into oDoc. Both the reader and the document have no
    ''' XmlResolver, so external DTDs or entities named in the XML are not fetched.
    ''' </summary>
    Public Sub LoadRDL(ByVal Report As Byte())
        Dim mstream As New MemoryStream(Report)
        Dim reader As New XmlTextReader(mstream)
        reader.XmlResolver = Nothing

        oDoc = New XmlDocument()
        oDoc.XmlResolver = Nothing
        oDoc.Load(reader)
    End Sub

End Class
