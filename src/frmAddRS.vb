' Dialog that registers a report server: it collects the web service URL and credentials, builds a
' ReportServer from them and closes with OK only when that object's Check reports a working
' connection. Load prefills the URL from the local machine name and the domain from the default
' network credentials. The Add button and Enter in the URL box take the same path: URL format
' check, construction, connection check, and otherwise an error box with the dialog left open.
' After the dialog returns, the caller reads the ReportServer property.
Imports Microsoft.SqlServer.MessageBox
Public Class frmAddRS

    ''' <summary>
    ''' Stays Nothing until a URL passes Check; each later attempt replaces it, even when the
    ''' connection check fails.
    ''' </summary>
    Private rsReportServer As ReportServer = Nothing

    Public ReadOnly Property ReportServer() As ReportServer
        Get
            Return rsReportServer
        End Get
    End Property

#Region "Windows-Form-Steuerung"

    Private Sub cbWSIS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbWSIS.CheckedChanged
        ' With integrated security checked, explicit credentials are not entered, so the three
        ' boxes are locked.
        txtWSUsername.Enabled = Not cbWSIS.Checked
        txtWSPassword.Enabled = Not cbWSIS.Checked
        txtWSDomain.Enabled = Not cbWSIS.Checked

        ' Either toggle direction clears user and password and resets the domain, so typed values
        ' are lost.
        txtWSDomain.Text = System.Net.CredentialCache.DefaultNetworkCredentials.Domain
        txtWSPassword.Text = ""
        txtWSUsername.Text = ""
    End Sub


    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If Check() = True Then
            rsReportServer = New ReportServer(txtWSURL.Text, cbWSIS.Checked, txtWSUsername.Text, txtWSPassword.Text, txtWSDomain.Text)
            ' Setting DialogResult closes the modal dialog; on failure it stays open for
            ' correction.
            If rsReportServer.Check = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Dim emb As New ExceptionMessageBox()
                emb.Text = "The connection could not be established."
                emb.Caption = "RSToolKit Beta"
                emb.ShowToolBar = False
                emb.Buttons = ExceptionMessageBoxButtons.OK
                emb.Symbol = ExceptionMessageBoxSymbol.Error
                emb.HelpLink = "http://rstoolkit.codeplex.com/documentation"
                emb.Beep = True
                emb.Show(Me)
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmAddRS_load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtWSURL.Text = "http://" & My.Computer.Name.ToString & "/ReportServer"
        txtWSDomain.Text = System.Net.CredentialCache.DefaultNetworkCredentials.Domain
        txtWSPassword.Text = ""
        txtWSUsername.Text = ""
    End Sub

#End Region

#Region "Private Funktionen"

    Private Function Check() As Boolean
        Dim bolCheck As Boolean = False

        If IsNothing(txtWSURL.Text) = False And txtWSURL.Text <> "" Then
            If txtWSURL.Text.Contains("http") And txtWSURL.Text.Contains("://") And txtWSURL.Text.Contains("/") Then
                bolCheck = True
            Else
                MsgBox("Die für den Report Server angegebene URL besitzt kein gültiges Format.", MsgBoxStyle.Critical, "ReportServer registrieren")
            End If
        Else
            MsgBox("Sie müssen eine URL zum Report Server WebService angeben.", MsgBoxStyle.Critical, "ReportServer registrieren")
        End If

        Return bolCheck
    End Function

#End Region

    Private Sub txtWSURL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtWSURL.KeyDown
        ' KeyData equals Keys.Enter only without modifiers, so Shift+Enter does not submit.
        If e.KeyData = Keys.Enter Then
            If Check() = True Then
                rsReportServer = New ReportServer(txtWSURL.Text, cbWSIS.Checked, txtWSUsername.Text, txtWSPassword.Text, txtWSDomain.Text)
                If rsReportServer.Check = True Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Dim emb As New ExceptionMessageBox()
                    emb.Text = "The connection could not be established."
                    emb.Caption = "RSToolKit Beta"
                    emb.ShowToolBar = False
                    emb.Buttons = ExceptionMessageBoxButtons.OK
                    emb.Symbol = ExceptionMessageBoxSymbol.Error
                    emb.HelpLink = "http://rstoolkit.codeplex.com/documentation"
                    emb.Beep = True
                    emb.Show(Me)
                End If
            End If
        End If
    End Sub
End Class
