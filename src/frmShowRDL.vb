' Shows a report's definition in two ways when the form loads. First it fetches the definition
' bytes from the server, parses them as XML and mirrors the element tree into tvRDL. Then it
' builds a ReportInfo from the server and catalog item and feeds five of its tables into a local
' report laid out by an .rdlc file beside the executable. Callers must set Report, Server and
' CatalogItem before showing the form, because Load reads all three. Errors inside the Try blocks
' appear in message boxes instead of propagating.
Imports System.Xml
Imports System.IO

Public Class frmShowRDL
    Private _Report As String = Nothing
    Private _ReportServer As ReportServer
    Private CI As ReportService.CatalogItem

    Public Property Report() As String
        Get
            Return Me._Report
        End Get
        Set(ByVal value As String)
            Me._Report = value
        End Set
    End Property

    Public WriteOnly Property CatalogItem() As ReportService.CatalogItem
        Set(ByVal value As ReportService.CatalogItem)
            CI = value
        End Set
    End Property

    Public Property Server() As ReportServer
        Get
            Return Me._ReportServer
        End Get
        Set(ByVal value As ReportServer)
            Me._ReportServer = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmShowRDL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The definition fetch sits outside the Try, so an exception from the web service call is
        ' not handled by this method.
        Me.BindReport(Server.ws.GetReportDefinition(Me._Report))

        Try
            Dim RDLI As New ReportInfo(Server, CI)

            ' Local mode renders from the .rdlc file and these in-memory tables, not from the
            ' server.
            Me.ReportViewer.ProcessingMode = Microsoft.Reporting.WinForms.ProcessingMode.Local
            Me.ReportViewer.LocalReport.ReportPath = IO.Path.Combine(Application.StartupPath, "RDLInfoViewer.rdlc")
            ' Each name passed to ReportDataSource must match a dataset name declared inside
            ' RDLInfoViewer.rdlc, or that dataset gets no data.
            Me.ReportViewer.LocalReport.DataSources.Add(New Microsoft.Reporting.WinForms.ReportDataSource("RDLDataSet_Generic", RDLI.GetGenericDataTable))
            Me.ReportViewer.LocalReport.DataSources.Add(New Microsoft.Reporting.WinForms.ReportDataSource("RDLDataSet_Security", RDLI.GetSecurityDataTable))
            Me.ReportViewer.LocalReport.DataSources.Add(New Microsoft.Reporting.WinForms.ReportDataSource("RDLDataSet_DataSources", RDLI.GetDataSourcesDataTable))
            Me.ReportViewer.LocalReport.DataSources.Add(New Microsoft.Reporting.WinForms.ReportDataSource("RDLDataSet_Queries", RDLI.GetQueriesDataTable))
            Me.ReportViewer.LocalReport.DataSources.Add(New Microsoft.Reporting.WinForms.ReportDataSource("RDLDataSet_Fields", RDLI.GetFieldsDataTable))

            Me.ReportViewer.RefreshReport()

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Turns a value into display text, giving "n/a" for both DBNull and Nothing.
    ''' </summary>
    Private Function IsNull(ByVal Value As Object) As String

        If Not IsDBNull(Value) Then
            If Not IsNothing(Value) Then
                Return Value.ToString()
            Else
                Return "n/a"
            End If
        Else
            Return "n/a"
        End If


    End Function

    Private Sub BindReport(ByVal Report As Byte())

        Try
            Dim msReportDoc As New MemoryStream(Report)

            'Read the XML streamed by the Web service into an XMLTestReader
            Dim xReportDoc As New XmlTextReader(msReportDoc)
            ' With no resolver, external DTDs or entities named in the downloaded XML are not
            ' fetched.
            xReportDoc.XmlResolver = Nothing

            'Write the stream to an XmlDocument
            Dim xDoc As New XmlDocument()

            'Load the report into the xmlDocument
            xDoc.Load(xReportDoc)

            'Add it to the tree control
            Me.tvRDL.Nodes.Clear()
            ' The tree has one "Report" root, and the document element becomes its first child.
            Me.tvRDL.Nodes.Add(New TreeNode("Report"))
            Dim tNode As TreeNode
            tNode = Me.tvRDL.Nodes(0)

            'Add the child nodes to the tree
            AddNode(xDoc.DocumentElement, tNode)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Recursively copies each XML child into a new tree node named after it. A node with no
    ''' children has its label replaced by its trimmed OuterXml, so &lt;Width&gt;5in&lt;/Width&gt;
    ''' appears as "Width" with the child "5in".
    ''' </summary>
    Private Sub AddNode(ByRef inXmlNode As XmlNode, ByRef inTreeNode As TreeNode)

        Dim xNode As XmlNode
        Dim tNode As TreeNode
        Dim xNodelist As XmlNodeList
        Dim nodeCnt As Integer

        Try
            If inXmlNode.HasChildNodes Then

                xNodelist = inXmlNode.ChildNodes
                For nodeCnt = 0 To xNodelist.Count - 1

                    xNode = inXmlNode.ChildNodes(nodeCnt)
                    inTreeNode.Nodes.Add(New TreeNode(xNode.Name))
                    ' The index lines up with nodeCnt because the tree node starts with no
                    ' children.
                    tNode = inTreeNode.Nodes(nodeCnt)
                    AddNode(xNode, tNode)

                Next

            Else
                inTreeNode.Text = (inXmlNode.OuterXml).Trim
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

End Class
