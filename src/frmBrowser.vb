''' <summary>
''' Displays a web page: callers set the write-only URL before showing the form, and Load navigates
''' the embedded browser to that address.
''' </summary>
Public Class frmBrowser
#Region " Globale Variablen "

    Private strURL As String

#End Region

#Region " Klasseneigenschaften "

    Public WriteOnly Property URL() As String
        Set(ByVal value As String)
            strURL = value
        End Set
    End Property

#End Region

#Region " Funktionen / Methoden "

    Private Sub frmBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WebBrowser.Url = New System.Uri(strURL)
    End Sub

#End Region

End Class
