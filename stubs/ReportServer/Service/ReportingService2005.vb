' Stand-in for a SQL Server Reporting Services 2005 report server: its ReportService2005 web
' service (ReportService2005.asmx), done for real on the in-memory catalog.
Imports System.Runtime.InteropServices
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml

Namespace ReportServerStandIn

    <WebService(Namespace:=Catalog.Ns, Name:="ReportingService2005")>
    Public Class ReportingService2005
        Inherits WebService

        Public ServerInfoHeaderValue As ServerInfoHeader

        Public Sub New()
            ' Sent with every response.
            ServerInfoHeaderValue = New ServerInfoHeader
            ServerInfoHeaderValue.ReportServerEdition = Catalog.Edition
            ServerInfoHeaderValue.ReportServerVersionNumber = Catalog.Version
        End Sub

        ''' <summary>
        ''' The stand-in runs no jobs.
        ''' </summary>
        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Sub ListJobs()
        End Sub

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function ListChildren(ByVal Item As String, ByVal Recursive As Boolean) As CatalogItem()
            SyncLock Catalog.Lock
                Dim folder As Entry = Catalog.GetEntry(Item, ItemTypeEnum.Folder)
                Return Catalog.Children(folder.Item.Path, Recursive).Select(Function(e) Catalog.Copy(e)).ToArray()
            End SyncLock
        End Function

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function GetReportDefinition(ByVal Report As String) As Byte()
            SyncLock Catalog.Lock
                Return Catalog.GetEntry(Report, ItemTypeEnum.Report).Content
            End SyncLock
        End Function

        ''' <summary>
        ''' An item without policies of its own has those of the nearest folder above that has.
        ''' </summary>
        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function GetPolicies(ByVal Item As String, <Out()> ByRef InheritParent As Boolean) As Policy()
            SyncLock Catalog.Lock
                Dim e As Entry = Catalog.GetEntry(Item)
                Dim owner As Entry = e
                While owner.Policies Is Nothing
                    owner = Catalog.Find(Catalog.ParentOf(owner.Item.Path))
                End While
                InheritParent = owner IsNot e
                Return owner.Policies
            End SyncLock
        End Function

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Sub SetPolicies(ByVal Item As String, ByVal Policies As Policy())
            SyncLock Catalog.Lock
                Catalog.GetEntry(Item).Policies = If(Policies, New Policy() {})
            End SyncLock
        End Sub

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function ListRoles(ByVal SecurityScope As SecurityScopeEnum) As Role()
            ' SecurityScope is not used, so every role comes back for any scope; a report server
            ' returns either the System roles or the Catalog roles, according to the scope given.
            Return Catalog.Roles
        End Function

        ''' <summary>
        ''' Searches everything below the folder; And needs every condition to hold, Or one.
        ''' </summary>
        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function FindItems(ByVal Folder As String, ByVal BooleanOperator As BooleanOperatorEnum, ByVal Conditions As SearchCondition()) As CatalogItem()
            Dim conds As SearchCondition() = If(Conditions, New SearchCondition() {})
            SyncLock Catalog.Lock
                Dim f As Entry = Catalog.GetEntry(Folder, ItemTypeEnum.Folder)
                Return Catalog.Children(f.Item.Path, True) _
                    .Where(Function(e) If(BooleanOperator = BooleanOperatorEnum.And, conds.All(Function(c) Matches(e.Item, c)), conds.Any(Function(c) Matches(e.Item, c)))) _
                    .Select(Function(e) Catalog.Copy(e)).ToArray()
            End SyncLock
        End Function

        Private Shared Function Matches(ByVal item As CatalogItem, ByVal c As SearchCondition) As Boolean
            Dim value As String = Nothing
            Select Case c.Name
                Case "Name"
                    value = item.Name
                Case "Description"
                    value = item.Description
            End Select
            If value Is Nothing Then Return False
            If c.Condition = ConditionEnum.Equals Then Return String.Equals(value, c.Value, StringComparison.OrdinalIgnoreCase)
            Return value.IndexOf(If(c.Value, ""), StringComparison.OrdinalIgnoreCase) >= 0
        End Function

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Sub CreateFolder(ByVal Folder As String, ByVal Parent As String, ByVal Properties As [Property]())
            SyncLock Catalog.Lock
                Catalog.SetProperties(Catalog.Add(Folder, Parent, ItemTypeEnum.Folder, False), Properties)
            End SyncLock
        End Sub

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Sub DeleteItem(ByVal Item As String)
            SyncLock Catalog.Lock
                Catalog.Delete(Item)
            End SyncLock
        End Sub

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Sub MoveItem(ByVal Item As String, ByVal Target As String)
            SyncLock Catalog.Lock
                Catalog.Move(Item, Target)
            End SyncLock
        End Sub

        ''' <summary>
        ''' The snapshot keeps the report's current definition.
        ''' </summary>
        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function CreateReportHistorySnapshot(ByVal Report As String, <Out()> ByRef Warnings As Warning()) As String
            SyncLock Catalog.Lock
                Dim e As Entry = Catalog.GetEntry(Report, ItemTypeEnum.Report)
                Dim s As New Snapshot
                s.HistoryID = Guid.NewGuid().ToString()
                s.CreationDate = DateTime.Now
                s.Definition = e.Content
                e.History.Add(s)
                Warnings = New Warning() {}
                Return s.HistoryID
            End SyncLock
        End Function

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Sub DeleteReportHistorySnapshot(ByVal Report As String, ByVal HistoryID As String)
            SyncLock Catalog.Lock
                Dim e As Entry = Catalog.GetEntry(Report, ItemTypeEnum.Report)
                e.History.Remove(Catalog.GetSnapshot(e, HistoryID))
            End SyncLock
        End Sub

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function ListReportHistory(ByVal Report As String) As ReportHistorySnapshot()
            SyncLock Catalog.Lock
                ' Size here is the length of the stored definition, while a report server gives
                ' the size of the snapshot it stored, which also holds the report's data.
                Return Catalog.GetEntry(Report, ItemTypeEnum.Report).History.Select(Function(s) New ReportHistorySnapshot With {.HistoryID = s.HistoryID, .CreationDate = s.CreationDate, .Size = s.Definition.Length}).ToArray()
            End SyncLock
        End Function

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Sub SetProperties(ByVal Item As String, ByVal Properties As [Property]())
            SyncLock Catalog.Lock
                Dim e As Entry = Catalog.GetEntry(Item)
                Catalog.SetProperties(e, Properties)
                Catalog.Touch(e)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Every caller may do everything that the item's type allows.
        ''' </summary>
        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function GetPermissions(ByVal Item As String) As String()
            Dim type As ItemTypeEnum
            SyncLock Catalog.Lock
                type = Catalog.GetEntry(Item).Item.Type
            End SyncLock
            Dim common As String() = {"Read Properties", "Update Properties", "Delete", "Read Security Policies", "Update Security Policies"}
            Select Case type
                Case ItemTypeEnum.Folder
                    Return common.Concat({"Create Folder", "Create Report", "Create Resource", "Create Data Source", "Create Model"}).ToArray()
                Case ItemTypeEnum.Report, ItemTypeEnum.LinkedReport
                    Return common.Concat({"Read Report Definition", "Update Report Definition", "Execute and View", "Manage Report History"}).ToArray()
                Case Else
                    Return common.Concat({"Read Content", "Update Content"}).ToArray()
            End Select
        End Function

        ''' <summary>
        ''' The data sources that the report's definition declares.
        ''' </summary>
        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function GetItemDataSources(ByVal Item As String) As DataSource()
            Dim doc As XmlDocument
            SyncLock Catalog.Lock
                doc = Catalog.ReadDefinition(Catalog.GetEntry(Item, ItemTypeEnum.Report).Content)
            End SyncLock
            ' Only Name is set on each DataSource; a report server also fills Item with the
            ' definition or reference that the report uses.
            Return Catalog.Elements(doc, "/*/*[local-name()='DataSources']/*[local-name()='DataSource']") _
                .Select(Function(x) New DataSource With {.Name = x.GetAttribute("Name")}).ToArray()
        End Function

        ''' <summary>
        ''' The parameters that the definition (of the snapshot, given a HistoryID) declares. A
        ''' parameter has a valid value when it has a default, is nullable or is given in Values.
        ''' </summary>
        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function GetReportParameters(ByVal Report As String, ByVal HistoryID As String, ByVal ForRendering As Boolean, ByVal Values As ParameterValue(), ByVal Credentials As DataSourceCredentials()) As ReportParameter()
            ' ForRendering and Credentials go unused here, while a report server can use them to
            ' run the queries behind a parameter's valid and default values.
            Dim doc As XmlDocument
            SyncLock Catalog.Lock
                Dim e As Entry = Catalog.GetEntry(Report, ItemTypeEnum.Report)
                doc = Catalog.ReadDefinition(If(String.IsNullOrEmpty(HistoryID), e.Content, Catalog.GetSnapshot(e, HistoryID).Definition))
            End SyncLock
            Dim result As New List(Of ReportParameter)
            For Each x As XmlElement In Catalog.Elements(doc, "/*/*[local-name()='ReportParameters']/*[local-name()='ReportParameter']")
                ' Only Name, Type, Nullable and State are filled here; a report server also
                ' returns Prompt, DefaultValues, ValidValues and the other members.
                Dim p As New ReportParameter
                p.Name = x.GetAttribute("Name")
                If Not [Enum].TryParse(ChildText(x, "DataType"), True, p.Type) Then p.Type = ParameterTypeEnum.String
                p.Nullable = String.Equals(ChildText(x, "Nullable"), "true", StringComparison.OrdinalIgnoreCase)
                Dim given As Boolean = Values IsNot Nothing AndAlso Values.Any(Function(v) v IsNot Nothing AndAlso v.Name = p.Name)
                If given OrElse p.Nullable OrElse ChildText(x, "DefaultValue") IsNot Nothing Then
                    p.State = ParameterStateEnum.HasValidValue
                Else
                    p.State = ParameterStateEnum.MissingValidValue
                End If
                result.Add(p)
            Next
            Return result.ToArray()
        End Function

        Private Shared Function ChildText(ByVal x As XmlElement, ByVal name As String) As String
            Dim child As XmlNode = x.SelectSingleNode("*[local-name()='" & name & "']")
            Return If(child Is Nothing, Nothing, child.InnerText)
        End Function

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Sub CreateDataSource(ByVal DataSource As String, ByVal Parent As String, ByVal Overwrite As Boolean, ByVal Definition As DataSourceDefinition, ByVal Properties As [Property]())
            SyncLock Catalog.Lock
                Dim e As Entry = Catalog.Add(DataSource, Parent, ItemTypeEnum.DataSource, Overwrite)
                e.Definition = Definition
                Catalog.SetProperties(e, Properties)
            End SyncLock
        End Sub

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function CreateReport(ByVal Report As String, ByVal Parent As String, ByVal Overwrite As Boolean, ByVal Definition As Byte(), ByVal Properties As [Property]()) As Warning()
            Catalog.ReadDefinition(Definition)
            SyncLock Catalog.Lock
                Dim e As Entry = Catalog.Add(Report, Parent, ItemTypeEnum.Report, Overwrite)
                e.Content = Definition
                e.Item.Size = Definition.Length
                Catalog.SetProperties(e, Properties)
            End SyncLock
            ' No warnings are ever returned here, while a report server gives back the warnings it
            ' finds while publishing the definition.
            Return New Warning() {}
        End Function

        ''' <summary>
        ''' As a report server does, the stored password is not given back.
        ''' </summary>
        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function GetDataSourceContents(ByVal DataSource As String) As DataSourceDefinition
            Dim d As DataSourceDefinition
            SyncLock Catalog.Lock
                d = Catalog.GetEntry(DataSource, ItemTypeEnum.DataSource).Definition
            End SyncLock
            If d Is Nothing Then Return Nothing
            Return New DataSourceDefinition With {.Extension = d.Extension, .ConnectString = d.ConnectString, .WindowsCredentials = d.WindowsCredentials,
                .ImpersonateUser = d.ImpersonateUser, .ImpersonateUserSpecified = d.ImpersonateUserSpecified, .Prompt = d.Prompt, .UserName = d.UserName,
                .Enabled = d.Enabled, .EnabledSpecified = d.EnabledSpecified}
        End Function

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function GetModelDefinition(ByVal Model As String) As Byte()
            SyncLock Catalog.Lock
                Return Catalog.GetEntry(Model, ItemTypeEnum.Model).Content
            End SyncLock
        End Function

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Sub CreateModel(ByVal Model As String, ByVal Parent As String, ByVal Definition As Byte(), ByVal Properties As [Property]())
            SyncLock Catalog.Lock
                Dim e As Entry = Catalog.Add(Model, Parent, ItemTypeEnum.Model, False)
                e.Content = Definition
                e.Item.Size = If(Definition Is Nothing, 0, Definition.Length)
                Catalog.SetProperties(e, Properties)
            End SyncLock
        End Sub

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Function GetResourceContents(ByVal Resource As String, <Out()> ByRef MimeType As String) As Byte()
            SyncLock Catalog.Lock
                Dim e As Entry = Catalog.GetEntry(Resource, ItemTypeEnum.Resource)
                MimeType = e.Item.MimeType
                Return e.Content
            End SyncLock
        End Function

        <WebMethod(), SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Sub CreateResource(ByVal Resource As String, ByVal Parent As String, ByVal Overwrite As Boolean, ByVal Contents As Byte(), ByVal MimeType As String, ByVal Properties As [Property]())
            SyncLock Catalog.Lock
                Dim e As Entry = Catalog.Add(Resource, Parent, ItemTypeEnum.Resource, Overwrite)
                e.Content = Contents
                e.Item.Size = If(Contents Is Nothing, 0, Contents.Length)
                e.Item.MimeType = MimeType
                Catalog.SetProperties(e, Properties)
            End SyncLock
        End Sub

    End Class

End Namespace
