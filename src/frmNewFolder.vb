''' <summary>
''' Asks for the name of a new folder under Pfad; callers read txtOrdner after OK.
''' </summary>
Public Class frmNewFolder

    Public WriteOnly Property Pfad() As String
        Set(ByVal value As String)
            txtPfad.Text = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmNewFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtOrdner.Select()
    End Sub
End Class
