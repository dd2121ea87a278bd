' Declares the explorer window's controls and the state it keeps for browsing report servers: a
' list of servers, the server and path currently in use, and a SQL Server Compact connection to a
' database file beside the executable. The connection string is built from the database path, and
' the connection from that string, so these field initializers depend on their declared order.
' Disposal releases the designer's component container and then hands off to the base form.
Imports System.Data.SqlServerCe
Imports System.Web.Services.Protocols
Imports Microsoft.SqlServer.MessageBox
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmExplorer
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, meaning an explicit Dispose
        ' rather than finalization; components stays Nothing when the designer registered none,
        ' hence the check.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This base call runs in every case, after the container is gone, so the form's own handle
        ' and controls are released whether or not components existed.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls' events; assigning a new object to
    ''' such a field moves its handlers to that object.
    ''' </summary>
    Friend WithEvents tvDataSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvSQLRS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents lvSnapshot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SQLServerReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SQLServerReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtrasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbAddServer As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRemoveServer As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents LinksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportDefinitionLanguageXMLSchemaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BerichtsManagerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents IchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EigenschaftenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UploadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofdUpload As System.Windows.Forms.OpenFileDialog
    Friend WithEvents RSToolKitHomepageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LicenseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SynchronizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RDLViewerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssbSearch As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ssmReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssmColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexServerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents tpBrowser As System.Windows.Forms.TabPage
    Friend WithEvents tpSearch As System.Windows.Forms.TabPage
    Friend WithEvents lvReports As System.Windows.Forms.ListView
    Friend WithEvents cName As System.Windows.Forms.ColumnHeader
    Friend WithEvents Typ As System.Windows.Forms.ColumnHeader
    Friend WithEvents Groesse As System.Windows.Forms.ColumnHeader
    Friend WithEvents Besitzer As System.Windows.Forms.ColumnHeader
    Friend WithEvents ErstelltAm As System.Windows.Forms.ColumnHeader
    Friend WithEvents LastModified As System.Windows.Forms.ColumnHeader
    Friend WithEvents ModifiedBy As System.Windows.Forms.ColumnHeader
    Friend WithEvents dgvSearch As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCurrentPath As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its DoWork handler runs on a thread-pool thread and must not touch controls directly;
    ''' ReportProgress and RunWorkerCompleted are the points where UI updates such as a status label
    ''' belong.
    ''' </summary>
    Friend WithEvents bwIndexer As System.ComponentModel.BackgroundWorker
    Friend WithEvents tslIndex As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' An untyped ArrayList, so items come back as Object and need a cast when read.
    ''' </summary>
    Private RS As New ArrayList
    Private ActualRS As ReportServer
    Private strPath As String = Nothing

    ''' <summary>
    ''' Resolved against Application.StartupPath, so the database file is found in the executable's
    ''' folder regardless of the current working directory.
    ''' </summary>
    Private _DatabasePath As String = System.IO.Path.Combine(Application.StartupPath, "RSToolKitDB.sdf")

    ''' <summary>
    ''' Instance field initializers run in textual order; if this moved above _DatabasePath, the
    ''' path would still be Nothing and the string would read "Data Source=;Persist Security
    ''' Info=False;".
    ''' </summary>
    Private _ConnectionString As String = "Data Source=" & _DatabasePath & ";Persist Security Info=False;"

    ''' <summary>
    ''' Constructed but not opened when the form is created, and it needs _ConnectionString to be
    ''' initialized first.
    ''' </summary>
    Private Connection As New SqlCeConnection(_ConnectionString)
    ''' <summary>
    ''' Stays Nothing until something assigns it.
    ''' </summary>
    Private ReIndex As ReindexServer

    ''' <summary>
    ''' Field initializers run after the implicit base constructor call and before
    ''' InitializeComponent, so the connection and path fields already exist when the controls are
    ''' created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
