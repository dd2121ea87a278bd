''' <summary>
''' Lists the read-only values of ReportServer, which must be set before the form loads.
''' </summary>
Public Class frmServerProperties
    Private RS As ReportServer

    Public WriteOnly Property ReportServer() As ReportServer
        Set(ByVal value As ReportServer)
            RS = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Edition and version number come from the server info header of the last web service call.
    ''' </summary>
    Private Sub frmServerProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddValue("URL", RS.URL)
        AddValue("URI", RS.URI.ToString)
        AddValue("Edition", RS.ReportServerEdition)
        AddValue("Version number", RS.ReportServerVersionNumber)
        AddValue("SOAP version", RS.SoapVersion)
        AddValue("Timeout", RS.TimeOut)
        AddValue("User agent", RS.UserAgent)
        AddValue("Session ID", RS.SessionID)
        AddValue("Connection group name", RS.ConnectionGroupName)
        AddValue("Enable decompression", RS.EnableDecompression.ToString)
        AddValue("Pre-authenticate", RS.PreAuthenticate.ToString)
        AddValue("Client certificates", RS.ClientCertificates.Count.ToString)
        AddValue("Path", RS.Path)
    End Sub

    Private Sub AddValue(ByVal Name As String, ByVal Value As String)
        Dim li As New ListViewItem(Name)
        li.SubItems.Add(Value)
        lvEigenschaften.Items.Add(li)
    End Sub
End Class
