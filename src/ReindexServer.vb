' Copies the catalog of one or more report servers into a local SQL Server Compact database. Start
' walks each server's folder tree from the root, and SetServer finds or inserts the server row.
' Every report found goes to SetReport, which inserts or refreshes its row and then stores its
' fields through SetFields. All database work uses one connection object that Start creates, and
' each helper opens it around its commands and closes it again, so the helpers can only run after
' Start has set it. Database errors are shown in a message box and the walk carries on.
Imports System.Data.SqlServerCe
Imports System.Data.OleDb
Imports System.Web.Services
Imports Microsoft.SqlServer.MessageBox
Imports System.IO

Public Class ReindexServer
    ''' <summary>
    ''' Field initializers run in declaration order, so this path must stay above the connection
    ''' string that embeds it.
    ''' </summary>
    Private _DatabasePath As String = Path.Combine(Application.StartupPath, "RSToolKitDB.sdf")
    Private _ConnectionString As String = "Data Source=" & _DatabasePath & ";Persist Security Info=False;"
    ''' <summary>
    ''' Holds the servers to index: the constructor adds one, and the Server property can replace
    ''' the whole list before Start. Start casts each item to ReportServer, so any other kind of
    ''' object in the list fails there.
    ''' </summary>
    Private _Server As New ArrayList
    ''' <summary>
    ''' SetServer, SetReport and SetFields all use this connection, and it stays Nothing until Start
    ''' runs.
    ''' </summary>
    Private Connection As SqlCeConnection

    ReadOnly Property Count() As Integer
        Get
            Return _Server.Count
        End Get
    End Property

    ''' <summary>
    ''' Replaces the list rather than adding to it, so the server passed to the constructor is
    ''' dropped.
    ''' </summary>
    WriteOnly Property Server() As ArrayList
        Set(ByVal value As ArrayList)
            _Server = value
        End Set
    End Property

    Sub New(ByVal Server As ReportServer)
        _Server.Add(Server)
    End Sub

    ''' <summary>
    ''' Creates a new connection object on every call and processes the servers in list order,
    ''' finishing each one before the next.
    ''' </summary>
    Sub Start()
        Connection = New SqlCeConnection(_ConnectionString)

        For Each oServer As ReportServer In _Server
            ' If a database step throws, SetServer can return 0, and the walk still runs with that
            ' ID.
            Dim ServerID As Integer = SetServer(oServer.URL)
            ReadItems(ServerID, "/", oServer)
        Next
    End Sub

    ''' <summary>
    ''' Walks the tree depth-first: folders recurse with their own path, reports are stored, and
    ''' every other item type falls through the Select Case and is skipped. Errors from ListChildren
    ''' are not caught here and end the whole Start call.
    ''' </summary>
    Private Sub ReadItems(ByVal ServerID As Integer, ByVal Path As String, ByVal ReportServer As ReportServer)
        Dim oCI As ReportService.CatalogItem() = ReportServer.ws.ListChildren(Path, False)

        For Each ci As ReportService.CatalogItem In oCI
            Select Case ci.Type
                Case ReportService.ItemTypeEnum.Folder
                    ReadItems(ServerID, ci.Path, ReportServer)
                Case ReportService.ItemTypeEnum.Report
                    ' The ReportInfo constructor downloads and parses the report definition, so
                    ' each report costs one more web service call.
                    Dim Report As New ReportInfo(ReportServer, ci)
                    Report.GetFieldsDataTable()

                    SetReport(Report, ServerID)
            End Select
        Next
    End Sub


    ''' <summary>
    ''' Inserts one Fields row per DataTable row, opening and closing the connection around each
    ''' insert, so an empty table inserts nothing. Values are read by column name, so the table
    ''' needs the columns that ReportInfo creates, and cells never filled go in as DBNull.
    ''' </summary>
    Private Sub SetFields(ByVal ReportID As Integer, ByVal Fields As DataTable)
        For Each oField As DataRow In Fields.Rows
            Dim SQL As String = "INSERT INTO Fields([ReportID], [DataSet], [DataSource], [Schema], [ColumnOwner], [ColumnName], [TypeName]) " _
                    & "Values(@ReportID, @DataSet, @DataSource, @Schema, @ColumnOwner, @ColumnName, @TypeName)"
            Dim cmd As New SqlCeCommand(SQL, Connection)

            cmd.Parameters.Add(New SqlCeParameter("@ReportID", ReportID))
            cmd.Parameters.Add(New SqlCeParameter("@DataSet", oField.Item("DataSet")))
            cmd.Parameters.Add(New SqlCeParameter("@DataSource", oField.Item("DataSource")))
            cmd.Parameters.Add(New SqlCeParameter("@Schema", oField.Item("Schema")))
            cmd.Parameters.Add(New SqlCeParameter("@ColumnOwner", oField.Item("ColumnOwner")))
            cmd.Parameters.Add(New SqlCeParameter("@ColumnName", oField.Item("ColumnName")))
            cmd.Parameters.Add(New SqlCeParameter("@TypeName", oField.Item("TypeName")))

            Connection.Open()
            cmd.ExecuteNonQuery()
            Connection.Close()
        Next
    End Sub

    ''' <summary>
    ''' Looks the report up by the GUID string of its catalog item. It inserts the report when
    ''' missing, rewrites it when the server copy is newer, and otherwise leaves it alone. It
    ''' returns the local ReportID, which stays at whatever was read if a later step throws.
    ''' </summary>
    Private Function SetReport(ByVal Report As ReportInfo, ByVal ServerID As Integer)
        Dim ReportID As Integer
        Try
            Dim SQL As String = "SELECT ReportID FROM Reports WHERE ReportGUID = @ReportGUID"
            Dim cmd As New SqlCeCommand(SQL, Connection)
            Dim ReportGUID As New SqlCeParameter("@ReportGUID", Report.ReportID.ToString)
            cmd.Parameters.Add(ReportGUID)

            Connection.Open()
            ' When no row matches, ExecuteScalar returns Nothing, which converts to 0, so 0 here
            ' means the report is new.
            ReportID = cmd.ExecuteScalar
            Connection.Close()

            If ReportID = 0 Then
                cmd.CommandText = "INSERT INTO Reports(ServerID, ReportGUID, Path, CreatedBy, CreationDate, ModifiedBy, ModifiedDate, ReportName) " _
                    & "Values(@ServerID, @ReportGUID, @Path, @CreatedBy, @CreationDate, @ModifiedBy, @ModifiedDate, @ReportName)"
                cmd.Parameters.Add(New SqlCeParameter("@ServerID", ServerID))
                cmd.Parameters.Add(New SqlCeParameter("@Path", Report.Path.ToString))
                cmd.Parameters.Add(New SqlCeParameter("@CreatedBy", Report.CreatedBy.ToString))
                cmd.Parameters.Add(New SqlCeParameter("@CreationDate", Report.CreationDate.ToString))
                cmd.Parameters.Add(New SqlCeParameter("@ModifiedBy", Report.ModifiedBy.ToString))
                cmd.Parameters.Add(New SqlCeParameter("@ModifiedDate", Report.ModifiedDate.ToString))
                cmd.Parameters.Add(New SqlCeParameter("@ReportName", Report.Name.ToString))

                Connection.Open()
                cmd.ExecuteNonQuery()

                ' @@Identity reports the last identity created on this connection, so it is read
                ' while the connection is still open from the insert.
                cmd.CommandText = "SELECT @@Identity"
                ReportID = cmd.ExecuteScalar
                Connection.Close()
            Else
                Dim ModifiedDb As Date = New Date
                cmd.CommandText = "SELECT ModifiedDate FROM Reports WHERE ReportGUID = @ReportGUID"

                Connection.Open()
                ' The result of ExecuteScalar is converted implicitly to Date for the comparison
                ' below.
                ModifiedDb = cmd.ExecuteScalar
                Connection.Close()

                ' The full modification times are compared, so a change later on the same day
                ' updates the entry too.
                If Report.ModifiedDate > ModifiedDb Then
                    ' The command still holds @ReportGUID from the lookup, which fills the WHERE
                    ' clause; the other values are added here because this branch never added them
                    ' before.
                    cmd.CommandText = "Update Reports " _
                        & "SET ServerID = @ServerID, Path = @Path, CreatedBy = @CreatedBy, CreationDate = @CreationDate, " _
                        & "ModifiedBy = @ModifiedBy, ModifiedDate = @ModifiedDate, ReportName = @ReportName " _
                        & "WHERE ReportGUID = @ReportGUID"
                    cmd.Parameters.Add(New SqlCeParameter("@ServerID", ServerID))
                    cmd.Parameters.Add(New SqlCeParameter("@Path", Report.Path.ToString))
                    cmd.Parameters.Add(New SqlCeParameter("@CreatedBy", Report.CreatedBy.ToString))
                    cmd.Parameters.Add(New SqlCeParameter("@CreationDate", Report.CreationDate.ToString))
                    cmd.Parameters.Add(New SqlCeParameter("@ModifiedBy", Report.ModifiedBy.ToString))
                    cmd.Parameters.Add(New SqlCeParameter("@ModifiedDate", Report.ModifiedDate.ToString))
                    cmd.Parameters.Add(New SqlCeParameter("@ReportName", Report.Name.ToString))

                    Connection.Open()
                    cmd.ExecuteNonQuery()

                    ' Old field rows for the report are removed here so that SetFields below
                    ' inserts the current set without doubling it.
                    cmd.CommandText = "DELETE FROM Fields WHERE ReportID = @ReportID"
                    cmd.Parameters.Add(New SqlCeParameter("@ReportID", ReportID))
                    cmd.ExecuteNonQuery()

                    Connection.Close()
                Else
                    ' An unchanged report keeps the fields already stored.
                    Return ReportID
                End If
            End If

            ' Runs for new and updated reports.
            SetFields(ReportID, Report.GetFieldsDataTable)
        Catch SqlEx As SqlCeException
            ' Both handlers show the same dialog, then control passes through Finally and the
            ' method returns the current ReportID.
            ShowException("Connection Error", SqlEx)
        Catch ex As Exception
            ShowException("Connection Error", ex)
        Finally
            ' A step that failed while the connection was open leaves it closed for the next one.
            Connection.Close()
        End Try

        Return ReportID
    End Function

    ''' <summary>
    ''' Finds or creates a row keyed on the URL: an existing row's ID is returned as it is,
    ''' otherwise the URL is inserted and its new identity returned. Start passes the endpoint from
    ''' ReportServer.URL, and the match is on the whole string.
    ''' </summary>
    Private Function SetServer(ByVal URL As String) As Integer
        Dim ServerID As Integer = 0
        Try
            Dim SQL As String = "SELECT ServerID FROM ReportServer WHERE URL = @URL"
            Dim cmd As New SqlCeCommand(SQL, Connection)
            cmd.Parameters.Add(New SqlCeParameter("@URL", URL))

            Connection.Open()
            ServerID = cmd.ExecuteScalar()
            Connection.Close()

            If ServerID = 0 Then
                ' The insert reuses the @URL parameter that the lookup added.
                cmd.CommandText = "INSERT INTO ReportServer(URL) " _
                    & "Values(@URL)"

                Connection.Open()
                cmd.ExecuteNonQuery()

                ' Read before closing, for the same reason as in SetReport.
                cmd.CommandText = "SELECT @@Identity"
                ServerID = cmd.ExecuteScalar

                Connection.Close()
            End If
        Catch SqlEx As SqlCeException
            ShowException("Connection Error", SqlEx)
        Catch ex As Exception
            ShowException("Connection Error", ex)
        Finally
            Connection.Close()
        End Try

        Return ServerID
    End Function

    ''' <summary>
    ''' Shows a modal error dialog with no owner window and a beep. When an exception is given, it
    ''' is attached as the inner exception so the dialog can show its details.
    ''' </summary>
    Private Sub ShowException(ByVal Text As String, Optional ByVal ExceptionText As Exception = Nothing)
        Dim Exception As New ExceptionMessageBox
        Exception.Text = Text
        Exception.Caption = "RSToolKit Beta"
        Exception.ShowToolBar = True
        Exception.Buttons = ExceptionMessageBoxButtons.OK
        Exception.Symbol = ExceptionMessageBoxSymbol.Error
        Exception.HelpLink = "http://rstoolkit.example/documentation"
        If IsNothing(ExceptionText) = False Then
            Exception.InnerException = ExceptionText
        End If
        Exception.Beep = True
        Exception.Show(Nothing)
    End Sub

End Class
