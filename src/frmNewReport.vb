' A dialog in which the user picks a report file from disk, and picking one fills the path box and
' suggests the file's name without its extension as the report name. The caller reads Filename,
' ReportName and Overwrite after the OK or Cancel button closes the modal dialog.
Imports System.IO

Public Class frmNewReport
    ''' <summary>
    ''' This is set only in btnLoad_Click, so it stays Nothing if the user never picks a file.
    ''' </summary>
    Dim strFilename As String

    Public ReadOnly Property Filename() As String
        Get
            Return strFilename
        End Get
    End Property

    Public ReadOnly Property ReportName() As String
        Get
            Return txtReportName.Text
        End Get
    End Property

    Public ReadOnly Property Overwrite() As Boolean
        Get
            Return cbOverwrite.Checked
        End Get
    End Property

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        If ofReport.ShowDialog = DialogResult.OK Then
            Me.strFilename = ofReport.FileName
            txtReport.Text = strFilename
            Dim f As New FileInfo(strFilename)
            ' For example, a file picked as C:\r\Sales.rdl proposes Sales, which the user may
            ' still edit.
            txtReportName.Text = Path.GetFileNameWithoutExtension(f.Name)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' This closes the dialog without checking anything, so Filename can still be Nothing here.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmNewReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtReportName.Select()
    End Sub
End Class
