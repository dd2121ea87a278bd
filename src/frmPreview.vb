''' <summary>
''' Shows Report from the report server at ReportServer through the report viewer in remote mode.
''' Both must be set before the form loads.
''' </summary>
Public Class frmPreview
    Private _Report As String = Nothing
    Private _ReportServer As Uri = Nothing

    Public WriteOnly Property Report() As String
        Set(ByVal value As String)
            _Report = value
        End Set
    End Property

    Public WriteOnly Property ReportServer() As Uri
        Set(ByVal value As Uri)
            _ReportServer = value
        End Set
    End Property

    Private Sub frmPreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Preview - " & _Report
        Me.ReportViewer.ProcessingMode = Microsoft.Reporting.WinForms.ProcessingMode.Remote
        Me.ReportViewer.ServerReport.ReportServerUrl = _ReportServer
        Me.ReportViewer.ServerReport.ReportPath = _Report
        Me.ReportViewer.RefreshReport()
    End Sub
End Class
