''' <summary>
''' Indexes Server in the background as soon as the dialog is shown and tells when it has
''' finished.
''' </summary>
Public Class frmReindex
    ''' <summary>
    ''' The caller sets this through Server before showing the dialog, and the background work reads
    ''' it from there.
    ''' </summary>
    Private RS As ReportServer

    Public WriteOnly Property Server() As ReportServer
        Set(ByVal value As ReportServer)
            RS = value
        End Set
    End Property

    Private Sub frmReindex_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        lblStatus.Text = "Indexing ReportServer ..."
        ' This starts from Shown rather than Load, so the dialog is already on screen when the
        ' work begins. RunWorkerAsync throws if the worker is still busy.
        bwReindex.RunWorkerAsync()
    End Sub

    Private Sub bwReindex_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwReindex.DoWork
        ' This runs on a pool thread, so it must not touch the form's controls. An exception
        ' thrown here reaches RunWorkerCompleted as e.Error.
        Dim ReIndex As New ReindexServer(RS)
        ReIndex.Start()
    End Sub

    Private Sub bwReindex_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwReindex.RunWorkerCompleted
        ' This runs on the UI thread again. Blocks style lets the bar show a value: full on
        ' success, unchanged on failure.
        pbReindex.Style = ProgressBarStyle.Blocks
        If IsNothing(e.Error) Then
            pbReindex.Value = pbReindex.Maximum
            lblStatus.Text = "Indexing ReportServer finished."
        Else
            lblStatus.Text = "Indexing ReportServer failed: " & e.Error.Message
        End If
        ' OK is enabled once indexing has ended, whether it succeeded or failed.
        btnOK.Enabled = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
