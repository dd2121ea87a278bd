''' <summary>
''' Offers OldName for editing under Pfad; callers read NewObjectName after OK.
''' </summary>
Public Class frmRename

    Public WriteOnly Property Pfad() As String
        Set(ByVal value As String)
            txtPfad.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Set this before showing the dialog. If the user confirms without editing, NewObjectName
    ''' returns this name unchanged.
    ''' </summary>
    Public WriteOnly Property OldName() As String
        Set(ByVal value As String)
            txtName.Text = value
        End Set
    End Property

    ''' <summary>
    ''' This reads the text box directly, so it works as long as the form is not disposed. After
    ''' Cancel it still returns whatever was typed.
    ''' </summary>
    Public ReadOnly Property NewObjectName() As String
        Get
            Return txtName.Text
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmRename_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All the text is selected before focus is given, so typing replaces the old name at once.
        txtName.SelectAll()
        txtName.Select()
    End Sub
End Class
