' Holds the connection settings for one report server and the SOAP proxy used to reach it. The
' constructor turns the given address into the web service endpoint and sets credentials on the
' proxy. Every other member either reads proxy settings or calls the service through it. Check
' tests whether the server can be reached, GetObjectsByPath lists one folder level, and
' GetFolderAsNodes builds a tree of folders only through recursive FillTreeView calls.
Imports System.Net.WebClient
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Net
Imports System.Data.SqlServerCe

Public Class ReportServer
    ''' <summary>
    ''' Keeps the address exactly as given, while the endpoint built from it is kept only in ws.Url.
    ''' </summary>
    Private strWSURL As String = Nothing
    Private strWSUsername As String = Nothing
    Private strWSPassword As String = Nothing
    Private strWSDomain As String = Nothing
    Private bWSIntegratedSecurity As Boolean = False
    Private strDBServer As String = Nothing
    Private strDBDatabase As String = Nothing
    Private strDBUsername As String = Nothing
    Private strDBPassword As String = Nothing
    Private bDBIntegratedSecurity As Boolean = False
    ''' <summary>
    ''' The constructor replaces this with a new proxy, and other classes call the service through
    ''' this field directly.
    ''' </summary>
    Public ws As New ReportService.ReportingService2005

#Region "Declarations ReportServer"

    Property WebServiceURL() As String
        Get
            Return strWSURL
        End Get
        Set(ByVal value As String)
            strWSURL = value
        End Set
    End Property

    Property WebServiceUsername() As String
        Get
            Return strWSUsername
        End Get
        Set(ByVal value As String)
            strWSUsername = value
        End Set
    End Property

    Property WebServicePassword() As String
        Get
            Return strWSPassword
        End Get
        Set(ByVal value As String)
            strWSPassword = value
        End Set
    End Property

    Property WebServiceDomain() As String
        Get
            Return strWSDomain
        End Get
        Set(ByVal value As String)
            strWSDomain = value
        End Set
    End Property

    Property WebServiceIntegratedSecurity() As Boolean
        Get
            Return bWSIntegratedSecurity
        End Get
        Set(ByVal value As Boolean)
            bWSIntegratedSecurity = value
        End Set
    End Property

    ReadOnly Property ReportServerEdition() As String
        Get
            Return ws.ServerInfoHeaderValue.ReportServerEdition
        End Get
    End Property

    ReadOnly Property ReportServerVersionNumber() As String
        Get
            Return ws.ServerInfoHeaderValue.ReportServerVersionNumber
        End Get
    End Property

    ReadOnly Property SessionID() As String
        Get
            Return Nothing

        End Get
    End Property

    ReadOnly Property SoapVersion() As String
        Get
            Return ws.SoapVersion.ToString
        End Get
    End Property

    ReadOnly Property TimeOut() As String
        Get
            Return ws.Timeout
        End Get
    End Property

    ''' <summary>
    ''' Returns the endpoint built by the constructor, not the address passed in; ReindexServer keys
    ''' its server rows on this value.
    ''' </summary>
    ReadOnly Property URL() As String
        Get
            Return ws.Url
        End Get
    End Property

    ReadOnly Property URI() As Uri
        Get
            Return New Uri(ws.Url)
        End Get
    End Property

    ReadOnly Property UserAgent() As String
        Get
            Return ws.UserAgent
        End Get
    End Property

    ReadOnly Property ConnectionGroupName() As String
        Get
            Return ws.ConnectionGroupName
        End Get
    End Property

    ReadOnly Property EnableDecompression() As Boolean
        Get
            Return ws.EnableDecompression
        End Get
    End Property

    ReadOnly Property PreAuthenticate() As Boolean
        Get
            Return ws.PreAuthenticate
        End Get
    End Property

    ReadOnly Property ClientCertificates() As System.Security.Cryptography.X509Certificates.X509CertificateCollection
        Get
            Return ws.ClientCertificates
        End Get
    End Property

    ReadOnly Property Path() As String
        Get
            Return "/"
        End Get
    End Property

#End Region

    Sub New(ByVal WebServiceURL As String, ByVal IntegratedSecurity As Boolean, Optional ByVal WSUSername As String = Nothing, Optional ByVal WSPassword As String = Nothing, Optional ByVal WSDomain As String = Nothing)
        strWSURL = WebServiceURL
        Me.WebServiceUsername = WSUSername
        Me.WebServicePassword = WSPassword
        Me.WebServiceDomain = WSDomain
        Me.WebServiceIntegratedSecurity = IntegratedSecurity

        ws = New ReportService.ReportingService2005

        ' An address not ending in 2005.asmx or 2005.asmx?wsdl gets a slash if needed and then the
        ' endpoint file name. For example, ".../ReportServer" becomes
        ' ".../ReportServer/ReportService2005.asmx", while an address already ending in
        ' ReportService2005.asmx is kept as it is.
        If (WebServiceURL.EndsWith("2005.asmx") Or WebServiceURL.EndsWith("2005.asmx?wsdl")) = False Then
            If WebServiceURL.EndsWith("/") = False Then
                WebServiceURL += "/"
            End If
            WebServiceURL += "ReportService2005.asmx"
        End If

        ws.Url = WebServiceURL

        ' Without integrated security, the stored user name, password and domain become explicit
        ' credentials. With it, the process's default network credentials are sent and those three
        ' values are not used.
        If WebServiceIntegratedSecurity = False Then
            ws.Credentials = New System.Net.NetworkCredential(WebServiceUsername, WebServicePassword, WebServiceDomain)
        Else
            ws.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
        End If
    End Sub

    ''' <summary>
    ''' Calls ListJobs as a probe, and any exception, whatever its cause, gives False.
    ''' </summary>
    Function Check() As Boolean
        Dim Result As Boolean = False
        Try
            ws.ListJobs()
            Result = True
        Catch ex As Exception
            Result = False
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' The root node's Tag holds this ReportServer, while folder nodes hold their CatalogItem, so
    ''' the type of the Tag tells the root apart from folders. The root label uses the address as
    ''' given, not the endpoint.
    ''' </summary>
    Function GetFolderAsNodes() As TreeNode
        Dim ParentNode As New TreeNode(strWSURL + "/")
        ParentNode.Tag = Me

        Return FillTreeView("/", ParentNode)
    End Function

    ''' <summary>
    ''' Lists one level under Path. Any error gives Nothing rather than an empty array, so callers
    ''' must test for Nothing.
    ''' </summary>
    Function GetObjectsByPath(ByVal Path As String) As ReportService.CatalogItem()
        Dim Items() As ReportService.CatalogItem = Nothing

        Try
            Items = ws.ListChildren(Path, False)
        Catch ex As Exception

        End Try

        Return Items
    End Function

    ''' <summary>
    ''' Recurses depth-first into folders only, leaving reports and other items out of the tree.
    ''' Unlike GetObjectsByPath, errors from ListChildren reach the caller.
    ''' </summary>
    Function FillTreeView(ByVal Path As String, ByVal ParentNode As TreeNode) As TreeNode
        Dim Items() As ReportService.CatalogItem = ws.ListChildren(Path, False)

        For Each Item As ReportService.CatalogItem In Items
            Select Case Item.Type
                Case ReportService.ItemTypeEnum.Folder
                    Dim TNode As New TreeNode(Item.Name)
                    TNode.ImageIndex = 0
                    TNode.Tag = Item
                    ' The node's Name holds the full catalog path, so TreeNodeCollection.Find can
                    ' locate a folder by its path.
                    TNode.Name = Item.Path
                    TNode.SelectedImageIndex = TNode.ImageIndex
                    ' The child is filled before it is attached, and FillTreeView returns the same
                    ' node, so the parent receives the finished subtree.
                    ParentNode.Nodes.Add(FillTreeView(Item.Path, TNode))
            End Select
        Next

        Return ParentNode
    End Function

End Class
