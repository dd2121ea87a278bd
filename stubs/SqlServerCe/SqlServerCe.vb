' Stands in for System.Data.SqlServerCe (SQL Server Compact): a thin layer over Mono.Data.Sqlite.
' The SQL given by the caller runs on SQLite as written; only "@@Identity" is spelled for SQLite.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' Takes the SQL CE connection string ("Data Source=path;Persist Security Info=False;") and opens
    ''' that file with SQLite. A missing file is not created: opening it fails as SQL CE does.
    ''' </summary>
    Public Class SqlCeConnection
        Friend Inner As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim given As New DbConnectionStringBuilder()
            given.ConnectionString = connectionString
            Dim sqlite As New SqliteConnectionStringBuilder()
            sqlite.DataSource = given("Data Source").ToString
            sqlite.FailIfMissing = True
            Inner = New SqliteConnection(sqlite.ToString)
        End Sub

        Public Sub Open()
            Try
                Inner.Open()
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class SqlCeParameter
        Public ParameterName As String
        Public Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    Public Class SqlCeCommand
        Public CommandText As String
        Public Connection As SqlCeConnection
        Public ReadOnly Parameters As New List(Of SqlCeParameter)

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal connection As SqlCeConnection)
            CommandText = sql
            Me.Connection = connection
        End Sub

        ''' <summary>
        ''' A new SQLite command for each run, so that text and parameters changed since the last run
        ''' count.
        ''' </summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim sql As String = Regex.Replace(CommandText, "@@Identity", "last_insert_rowid()", RegexOptions.IgnoreCase)
            Dim cmd As New SqliteCommand(sql, Connection.Inner)
            For Each p As SqlCeParameter In Parameters
                cmd.Parameters.Add(New SqliteParameter(p.ParameterName, p.Value))
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Try
                Return ToSqlite().ExecuteNonQuery()
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Function

        Public Function ExecuteScalar() As Object
            Try
                Return ToSqlite().ExecuteScalar()
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Function
    End Class

    Public Class SqlCeDataAdapter
        Private _Command As SqlCeCommand

        Public Sub New(ByVal command As SqlCeCommand)
            _Command = command
        End Sub

        ''' <summary>
        ''' Opens a closed connection itself and leaves it closed again afterwards.
        ''' </summary>
        Public Function Fill(ByVal table As DataTable) As Integer
            Try
                Return New SqliteDataAdapter(_Command.ToSqlite()).Fill(table)
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Function
    End Class

    Public Class SqlCeException
        Inherits Exception

        Public Sub New(ByVal inner As Exception)
            MyBase.New(inner.Message, inner)
        End Sub
    End Class

End Namespace
