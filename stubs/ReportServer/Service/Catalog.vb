' Stand-in for a SQL Server Reporting Services 2005 report server: the catalog it keeps in
' memory for the life of the process (starting with the root folder and a root policy), and the
' SOAP faults it answers errors with.
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Web.Services.Protocols
Imports System.Xml

Namespace ReportServerStandIn

    ''' <summary>
    ''' One catalog item and what the server stores for it.
    ''' </summary>
    Friend Class Entry
        Public Item As CatalogItem
        ' Report or model definition, or resource contents.
        Public Content As Byte()
        Public Definition As DataSourceDefinition
        ' Nothing while the item inherits the policies of its parent.
        Public Policies As Policy()
        Public History As New List(Of Snapshot)
    End Class

    Friend Class Snapshot
        Public HistoryID As String
        Public CreationDate As DateTime
        Public Definition As Byte()
    End Class

    ''' <summary>
    ''' Every member is used under SyncLock Catalog.Lock.
    ''' </summary>
    Friend NotInheritable Class Catalog
        Public Const Ns As String = "http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"
        ''' <summary>
        ''' The edition name is fixed, whereas a real report server reports the edition it was
        ''' installed as.
        ''' </summary>
        Public Const Edition As String = "Stand-in"
        Public Const StandInUser As String = "REPORTSERVER\StandIn"
        ''' <summary>
        ''' The version is taken from this assembly, not from the product build that a real report
        ''' server reports.
        ''' </summary>
        Public Shared ReadOnly Version As String = GetType(Catalog).Assembly.GetName().Version.ToString()
        Public Shared ReadOnly Lock As New Object
        Public Shared ReadOnly Roles As Role() = {
            NewRole("Browser", "Views folders and reports."),
            NewRole("Content Manager", "Manages all content and its security."),
            NewRole("My Reports", "Publishes and manages reports in the own folder."),
            NewRole("Publisher", "Publishes reports, data sources and resources."),
            NewRole("Report Builder", "Builds reports with Report Builder.")}
        Private Shared ReadOnly Items As New Dictionary(Of String, Entry)(StringComparer.OrdinalIgnoreCase)

        Shared Sub New()
            Dim root As Entry = NewEntry("", "/", ItemTypeEnum.Folder)
            Dim admins As New Policy
            admins.GroupUserName = "BUILTIN\Administrators"
            admins.Roles = New Role() {Roles(1)}
            root.Policies = New Policy() {admins}
        End Sub

        Private Shared Function NewRole(ByVal name As String, ByVal description As String) As Role
            Dim r As New Role
            r.Name = name
            r.Description = description
            Return r
        End Function

        Private Shared Function NewEntry(ByVal name As String, ByVal path As String, ByVal type As ItemTypeEnum) As Entry
            Dim e As New Entry
            e.Item = New CatalogItem
            e.Item.ID = Guid.NewGuid().ToString()
            e.Item.Name = name
            e.Item.Path = path
            e.Item.Type = type
            e.Item.CreationDate = DateTime.Now
            e.Item.CreatedBy = User()
            e.Item.ModifiedDate = e.Item.CreationDate
            e.Item.ModifiedBy = e.Item.CreatedBy
            Items.Add(path, e)
            Return e
        End Function

        ''' <summary>
        ''' The authenticated user name if the request has one, else the stand-in user.
        ''' </summary>
        Public Shared Function User() As String
            Dim ctx As HttpContext = HttpContext.Current
            If ctx IsNot Nothing Then
                If ctx.User IsNot Nothing AndAlso Not String.IsNullOrEmpty(ctx.User.Identity.Name) Then Return ctx.User.Identity.Name
                Dim auth As String = ctx.Request.Headers("Authorization")
                ' The password in a Basic header is never checked, and a request with no name at
                ' all gets StandInUser. A real report server authenticates the user before using a
                ' name.
                If auth IsNot Nothing AndAlso auth.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase) Then
                    Dim name As String = Encoding.UTF8.GetString(Convert.FromBase64String(auth.Substring(6).Trim())).Split(":"c)(0)
                    If name <> "" Then Return name
                End If
            End If
            Return StandInUser
        End Function

        Public Shared Function Fault(ByVal code As String, ByVal message As String) As SoapException
            Dim doc As New XmlDocument
            Dim detail As XmlElement = doc.CreateElement(SoapException.DetailElementName.Name, SoapException.DetailElementName.Namespace)
            detail.AppendChild(doc.CreateElement("ErrorCode", Ns)).InnerText = code
            detail.AppendChild(doc.CreateElement("Message", Ns)).InnerText = message
            Dim actor As String = Nothing
            If HttpContext.Current IsNot Nothing Then actor = HttpContext.Current.Request.Url.ToString()
            Return New SoapException(message, SoapException.ClientFaultCode, actor, detail)
        End Function

        Public Shared Function ParentOf(ByVal path As String) As String
            Dim i As Integer = path.LastIndexOf("/"c)
            If i < 0 Then Return ""
            If i = 0 Then Return "/"
            Return path.Substring(0, i)
        End Function

        Private Shared Function IsBelow(ByVal path As String, ByVal folder As String) As Boolean
            If folder <> "/" Then folder &= "/"
            Return path <> "/" AndAlso path.StartsWith(folder, StringComparison.OrdinalIgnoreCase)
        End Function

        Public Shared Function Find(ByVal path As String) As Entry
            Dim e As Entry = Nothing
            If path Is Nothing Then Return Nothing
            If path.Length > 1 Then path = path.TrimEnd("/"c)
            Items.TryGetValue(path, e)
            Return e
        End Function

        ''' <summary>
        ''' The item at path; a fault if there is none or, when types are given, if it is of
        ''' another type.
        ''' </summary>
        Public Shared Function GetEntry(ByVal path As String, ByVal ParamArray types As ItemTypeEnum()) As Entry
            Dim e As Entry = Find(path)
            If e Is Nothing Then Throw Fault("rsItemNotFound", "The item '" & path & "' cannot be found.")
            If types.Length > 0 AndAlso Array.IndexOf(types, e.Item.Type) < 0 Then
                Throw Fault("rsWrongItemType", "The operation is not allowed on the item '" & path & "' of type " & e.Item.Type.ToString() & ".")
            End If
            Return e
        End Function

        Public Shared Function GetSnapshot(ByVal e As Entry, ByVal historyID As String) As Snapshot
            For Each s As Snapshot In e.History
                If s.HistoryID = historyID Then Return s
            Next
            Throw Fault("rsReportHistoryNotFound", "The snapshot '" & historyID & "' of the report '" & e.Item.Path & "' cannot be found.")
        End Function

        ''' <summary>
        ''' Creates the item in an existing folder; with overwrite, an existing item of the same
        ''' type is given back instead.
        ''' </summary>
        Public Shared Function Add(ByVal name As String, ByVal parent As String, ByVal type As ItemTypeEnum, ByVal overwrite As Boolean) As Entry
            Dim folder As Entry = GetEntry(parent, ItemTypeEnum.Folder)
            If String.IsNullOrEmpty(name) OrElse name.Contains("/") Then Throw Fault("rsInvalidItemName", "The name '" & name & "' is not valid.")
            Dim path As String = If(folder.Item.Path = "/", "/" & name, folder.Item.Path & "/" & name)
            Dim e As Entry = Find(path)
            If e Is Nothing Then Return NewEntry(name, path, type)
            If Not overwrite OrElse e.Item.Type <> type Then Throw Fault("rsItemAlreadyExists", "The item '" & path & "' already exists.")
            Touch(e)
            Return e
        End Function

        ''' <summary>
        ''' Removes the item and, for a folder, everything in it.
        ''' </summary>
        Public Shared Sub Delete(ByVal path As String)
            Dim e As Entry = GetEntry(path)
            If e.Item.Path = "/" Then Throw Fault("rsInvalidOperation", "The root folder cannot be deleted.")
            For Each x As Entry In Items.Values.Where(Function(i) i Is e OrElse IsBelow(i.Item.Path, e.Item.Path)).ToList()
                Items.Remove(x.Item.Path)
            Next
        End Sub

        ''' <summary>
        ''' Moves or renames the item to the full path target; a folder's content follows.
        ''' </summary>
        Public Shared Sub Move(ByVal path As String, ByVal target As String)
            Dim e As Entry = GetEntry(path)
            If target IsNot Nothing AndAlso target.Length > 1 Then target = target.TrimEnd("/"c)
            If target Is Nothing OrElse Not target.StartsWith("/") OrElse target.Contains("//") Then Throw Fault("rsInvalidItemPath", "The path '" & target & "' is not valid.")
            If e.Item.Path = "/" Then Throw Fault("rsInvalidOperation", "The root folder cannot be moved.")
            GetEntry(ParentOf(target), ItemTypeEnum.Folder)
            Dim existing As Entry = Find(target)
            If existing IsNot Nothing AndAlso existing IsNot e Then Throw Fault("rsItemAlreadyExists", "The item '" & target & "' already exists.")
            If IsBelow(target, e.Item.Path) Then Throw Fault("rsInvalidOperation", "The item '" & e.Item.Path & "' cannot be moved into itself.")
            Dim old As String = e.Item.Path
            Dim moved As List(Of Entry) = Items.Values.Where(Function(i) i Is e OrElse IsBelow(i.Item.Path, old)).ToList()
            For Each x As Entry In moved
                Items.Remove(x.Item.Path)
            Next
            For Each x As Entry In moved
                x.Item.Path = target & x.Item.Path.Substring(old.Length)
                Items.Add(x.Item.Path, x)
            Next
            e.Item.Name = target.Substring(target.LastIndexOf("/"c) + 1)
        End Sub

        Public Shared Function Children(ByVal folder As String, ByVal recursive As Boolean) As List(Of Entry)
            Return Items.Values.Where(Function(i) If(recursive, IsBelow(i.Item.Path, folder), i.Item.Path <> "/" AndAlso String.Equals(ParentOf(i.Item.Path), folder, StringComparison.OrdinalIgnoreCase))) _
                .OrderBy(Function(i) i.Item.Path, StringComparer.OrdinalIgnoreCase).ToList()
        End Function

        Public Shared Sub Touch(ByVal e As Entry)
            e.Item.ModifiedDate = DateTime.Now
            e.Item.ModifiedBy = User()
        End Sub

        Public Shared Sub SetProperties(ByVal e As Entry, ByVal properties As [Property]())
            If properties Is Nothing Then Return
            For Each p As [Property] In properties
                If p Is Nothing Then Continue For
                ' Only Description and Hidden are kept, and any other name is ignored, whereas a
                ' real report server also stores user-defined properties. CBool throws on a Hidden
                ' value that is not a Boolean string.
                Select Case p.Name
                    Case "Description"
                        e.Item.Description = p.Value
                    Case "Hidden"
                        e.Item.Hidden = CBool(p.Value)
                End Select
            Next
        End Sub

        ''' <summary>
        ''' A copy, so that what is sent does not change with the catalog.
        ''' </summary>
        Public Shared Function Copy(ByVal e As Entry) As CatalogItem
            Dim c As CatalogItem = e.Item
            Dim n As New CatalogItem
            n.ID = c.ID : n.Name = c.Name : n.Path = c.Path : n.Type = c.Type
            n.Description = c.Description : n.Hidden = c.Hidden : n.Size = c.Size
            n.CreationDate = c.CreationDate : n.ModifiedDate = c.ModifiedDate
            n.CreatedBy = c.CreatedBy : n.ModifiedBy = c.ModifiedBy : n.MimeType = c.MimeType
            Return n
        End Function

        ''' <summary>
        ''' The report definition (RDL) as a document; a fault if it cannot be read.
        ''' </summary>
        Public Shared Function ReadDefinition(ByVal definition As Byte()) As XmlDocument
            Dim doc As New XmlDocument
            doc.XmlResolver = Nothing
            Try
                doc.Load(New MemoryStream(definition))
            Catch ex As Exception
                Throw Fault("rsInvalidReportDefinition", "The report definition cannot be read: " & ex.Message)
            End Try
            ' Only the root element's name is checked, whereas a real report server validates the
            ' definition against the RDL schema and rejects one that does not conform.
            If doc.DocumentElement.LocalName <> "Report" Then Throw Fault("rsInvalidReportDefinition", "The report definition has no Report element at its root.")
            Return doc
        End Function

        ''' <summary>
        ''' Elements of the definition by local name, whatever RDL namespace it uses.
        ''' </summary>
        Public Shared Function Elements(ByVal node As XmlNode, ByVal xpath As String) As IEnumerable(Of XmlElement)
            Return node.SelectNodes(xpath).Cast(Of XmlElement)()
        End Function

    End Class

End Namespace
