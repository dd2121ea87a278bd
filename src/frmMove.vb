''' <summary>
''' Lets the user pick a registered server and a target folder in its folder tree; callers read
''' ReportServer and Item after OK.
''' </summary>
Public Class frmMove
    Private RSList As New List(Of ReportServer)
    Private RS As ReportServer = Nothing
    Private CI As ReportService.CatalogItem = Nothing

    ''' <summary>
    ''' The chosen folder's CatalogItem. For a server's root node it is a new CatalogItem whose Path
    ''' is Nothing, which the callers read as "/".
    ''' </summary>
    Public ReadOnly Property Item() As ReportService.CatalogItem
        Get
            Return CI
        End Get
    End Property

    Public ReadOnly Property ReportServer() As ReportServer
        Get
            Return RS
        End Get
    End Property

    ''' <summary>
    ''' True shows the dialog as copying, False (the default) as moving.
    ''' </summary>
    Public WriteOnly Property Copy() As Boolean
        Set(ByVal value As Boolean)
            If value = True Then
                Me.Text = "Copy"
                btnOK.Text = "&Copy"
            Else
                Me.Text = "Move"
                btnOK.Text = "&Move"
            End If
        End Set
    End Property

    Public Sub Add(ByVal Server As ReportServer)
        RSList.Add(Server)
        cbReportServer.Items.Add(Server.WebServiceURL)
    End Sub

    Private Sub frmMove_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If cbReportServer.Items.Count > 0 Then
            cbReportServer.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Fills the tree with the chosen server's folders and selects its root node.
    ''' </summary>
    Private Sub cbReportServer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbReportServer.SelectedIndexChanged
        tvOrdner.Nodes.Clear()
        tvOrdner.Nodes.Add(RSList(cbReportServer.SelectedIndex).GetFolderAsNodes())
        tvOrdner.Nodes(0).Expand()
        tvOrdner.SelectedNode = tvOrdner.Nodes(0)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If IsNothing(tvOrdner.SelectedNode) Then
            Exit Sub
        End If

        RS = RSList(cbReportServer.SelectedIndex)
        If TypeOf tvOrdner.SelectedNode.Tag Is ReportServer Then
            CI = New ReportService.CatalogItem
        Else
            CI = CType(tvOrdner.SelectedNode.Tag, ReportService.CatalogItem)
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
