''' <summary>
''' Collects name, connection string, credentials and the overwrite choice of a new data source;
''' callers read them through the properties after OK.
''' </summary>
Public Class frmDataSource

    ''' <summary>
    ''' Each property reads its control on every call and keeps no copy, so callers get the
    ''' control's state at the time they read it.
    ''' </summary>
    Public ReadOnly Property DataSourceName() As String
        Get
            Return txtName.Text
        End Get
    End Property

    Public ReadOnly Property ConnectionString() As String
        Get
            Return txtConnectionString.Text
        End Get
    End Property

    Public ReadOnly Property WindowsAuthentication() As Boolean
        Get
            Return cbWindowsAuthentication.Checked
        End Get
    End Property

    Public ReadOnly Property Benutzername() As String
        Get
            Return txtBenutzername.Text
        End Get
    End Property

    Public ReadOnly Property Password() As String
        Get
            Return txtPassword.Text
        End Get
    End Property

    Public ReadOnly Property Overwrite() As Boolean
        Get
            Return cbOverwrite.Checked
        End Get
    End Property

    ''' <summary>
    ''' Disabling the user name and password boxes does not clear them, so Benutzername and Password
    ''' still return any text typed before Windows authentication was checked.
    ''' </summary>
    Private Sub cbWindowsAuthentication_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbWindowsAuthentication.CheckedChanged
        txtBenutzername.Enabled = Not cbWindowsAuthentication.Checked
        txtPassword.Enabled = Not cbWindowsAuthentication.Checked
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult on a modal form closes it and makes ShowDialog return this value,
        ' which is how callers know to read the properties.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmDataSource_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Places the focus in the name box when the form opens, so typing starts there.
        txtName.Select()
    End Sub
End Class
