'------------------------------------------------------------------------------
' Web reference proxy for the report server's ReportService2005.asmx (SOAP 1.1,
' document/literal), holding only the operations and types the program calls.
' The caller sets Url.
'------------------------------------------------------------------------------

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ReportService

    <System.ComponentModel.DesignerCategory("code"), _
     WebServiceBinding(Name:="ReportingService2005Soap", [Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class ReportingService2005
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' Every operation below declares this header with direction Out, so after each call it is
        ''' filled from the response header and it is never sent; it holds values from the most
        ''' recent call only and is Nothing before the first call.
        ''' </summary>
        Public ServerInfoHeaderValue As ServerInfoHeader

        ''' <summary>
        ''' Each operation follows one pattern: Invoke wraps the arguments in an element named after
        ''' the method in the service namespace, posts it with the SOAPAction given here and returns
        ''' the response parts as an object array, while a SOAP fault from the server is thrown from
        ''' Invoke as a SoapException.
        ''' </summary>
        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/ListJobs", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Sub ListJobs()
            ' The response body is discarded, so a caller learns only of success, a thrown fault,
            ' or the refreshed ServerInfoHeaderValue.
            Me.Invoke("ListJobs", New Object() {})
        End Sub

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/ListChildren", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function ListChildren(ByVal Item As String, ByVal Recursive As Boolean) As CatalogItem()
            ' Invoke maps the array entries to the method's parameters by position, so the order
            ' Item, Recursive must match the declaration; swapping them would send the boolean in
            ' the Item element.
            Dim results() As Object = Me.Invoke("ListChildren", New Object() {Item, Recursive})
            ' results(0) is the return element; the serializer builds CatalogItem objects from it,
            ' so the cast needs that class to stay the element type.
            Return CType(results(0), CatalogItem())
        End Function

        ''' <summary>
        ''' The definition comes back as base64 text in the XML, which the serializer decodes into
        ''' the returned byte array.
        ''' </summary>
        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/GetReportDefinition", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function GetReportDefinition(ByVal Report As String) As Byte()
            Dim results() As Object = Me.Invoke("GetReportDefinition", New Object() {Report})
            Return CType(results(0), Byte())
        End Function

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/GetPolicies", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function GetPolicies(ByVal Item As String, <System.Runtime.InteropServices.Out()> ByRef InheritParent As Boolean) As Policy()
            ' Only Item is sent; InheritParent appears solely in the response.
            Dim results() As Object = Me.Invoke("GetPolicies", New Object() {Item})
            ' With out parameters, the response array holds the return value first and then each
            ' out value in declaration order, so results(1) is InheritParent.
            InheritParent = CType(results(1), Boolean)
            Return CType(results(0), Policy())
        End Function

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/SetPolicies", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Sub SetPolicies(ByVal Item As String, ByVal Policies As Policy())
            ' Each Policy is sent with its nested Roles array, so the whole policy list for Item
            ' travels in this one call.
            Me.Invoke("SetPolicies", New Object() {Item, Policies})
        End Sub

        ''' <summary>
        ''' SecurityScopeEnum has a single member, so this call can only ever ask for scope All.
        ''' </summary>
        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/ListRoles", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function ListRoles(ByVal SecurityScope As SecurityScopeEnum) As Role()
            Dim results() As Object = Me.Invoke("ListRoles", New Object() {SecurityScope})
            Return CType(results(0), Role())
        End Function

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/FindItems", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function FindItems(ByVal Folder As String, ByVal BooleanOperator As BooleanOperatorEnum, ByVal Conditions As SearchCondition()) As CatalogItem()
            ' Each condition sends its Condition element only when ConditionSpecified is True;
            ' IsExist, for example, sends Name equals the item's name and then filters the results
            ' by full path itself.
            Dim results() As Object = Me.Invoke("FindItems", New Object() {Folder, BooleanOperator, Conditions})
            Return CType(results(0), CatalogItem())
        End Function

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/CreateFolder", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Sub CreateFolder(ByVal Folder As String, ByVal Parent As String, ByVal Properties As [Property]())
            ' The explorer passes Nothing for Properties when creating a folder from the
            ' new-folder dialog.
            Me.Invoke("CreateFolder", New Object() {Folder, Parent, Properties})
        End Sub

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/DeleteItem", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Sub DeleteItem(ByVal Item As String)
            Me.Invoke("DeleteItem", New Object() {Item})
        End Sub

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/MoveItem", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Sub MoveItem(ByVal Item As String, ByVal Target As String)
            ' The explorer renames an item by calling this with the old and new paths under the
            ' same parent folder.
            Me.Invoke("MoveItem", New Object() {Item, Target})
        End Sub

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/CreateReportHistorySnapshot", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function CreateReportHistorySnapshot(ByVal Report As String, <System.Runtime.InteropServices.Out()> ByRef Warnings As Warning()) As String
            ' Only Report is sent; the response carries both the return value and the Warnings out
            ' parameter.
            Dim results() As Object = Me.Invoke("CreateReportHistorySnapshot", New Object() {Report})
            ' results(1) is the Warnings out parameter, and results(0) on the next line is the
            ' return value.
            Warnings = CType(results(1), Warning())
            Return CType(results(0), String)
        End Function

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/DeleteReportHistorySnapshot", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Sub DeleteReportHistorySnapshot(ByVal Report As String, ByVal HistoryID As String)
            ' HistoryID is sent as given, in the form ReportHistorySnapshot.HistoryID returns it
            ' from ListReportHistory.
            Me.Invoke("DeleteReportHistorySnapshot", New Object() {Report, HistoryID})
        End Sub

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/ListReportHistory", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function ListReportHistory(ByVal Report As String) As ReportHistorySnapshot()
            ' The result is an array of ReportHistorySnapshot, each giving the HistoryID, creation
            ' date and size of one stored snapshot.
            Dim results() As Object = Me.Invoke("ListReportHistory", New Object() {Report})
            Return CType(results(0), ReportHistorySnapshot())
        End Function

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/SetProperties", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Sub SetProperties(ByVal Item As String, ByVal Properties As [Property]())
            ' Properties are sent as Name and Value string pairs, with no typed values.
            Me.Invoke("SetProperties", New Object() {Item, Properties})
        End Sub

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/GetPermissions", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function GetPermissions(ByVal Item As String) As String()
            ' The permissions come back as a plain string array with no further structure.
            Dim results() As Object = Me.Invoke("GetPermissions", New Object() {Item})
            Return CType(results(0), String())
        End Function

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/GetItemDataSources", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function GetItemDataSources(ByVal Item As String) As DataSource()
            Dim results() As Object = Me.Invoke("GetItemDataSources", New Object() {Item})
            Return CType(results(0), DataSource())
        End Function

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/GetReportParameters", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function GetReportParameters(ByVal Report As String, ByVal HistoryID As String, ByVal ForRendering As Boolean, ByVal Values As ParameterValue(), ByVal Credentials As DataSourceCredentials()) As ReportParameter()
            ' All five arguments are sent in declaration order; Values and Credentials are arrays
            ' of ParameterValue and DataSourceCredentials, and ForRendering is a plain boolean
            ' element.
            Dim results() As Object = Me.Invoke("GetReportParameters", New Object() {Report, HistoryID, ForRendering, Values, Credentials})
            ' Each ReportParameter carries only the name, type, nullability and state fields
            ' declared below.
            Return CType(results(0), ReportParameter())
        End Function

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/CreateDataSource", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Sub CreateDataSource(ByVal DataSource As String, ByVal Parent As String, ByVal Overwrite As Boolean, ByVal Definition As DataSourceDefinition, ByVal Properties As [Property]())
            ' Definition is a DataSourceDefinition whose Enabled and ImpersonateUser elements are
            ' sent only when their Specified flags are True.
            Me.Invoke("CreateDataSource", New Object() {DataSource, Parent, Overwrite, Definition, Properties})
        End Sub

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/CreateReport", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function CreateReport(ByVal Report As String, ByVal Parent As String, ByVal Overwrite As Boolean, ByVal Definition As Byte(), ByVal Properties As [Property]()) As Warning()
            ' The report definition goes out as base64 text; the Warning array returned is this
            ' namespace's Warning type.
            Dim results() As Object = Me.Invoke("CreateReport", New Object() {Report, Parent, Overwrite, Definition, Properties})
            Return CType(results(0), Warning())
        End Function

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/GetDataSourceContents", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function GetDataSourceContents(ByVal DataSource As String) As DataSourceDefinition
            Dim results() As Object = Me.Invoke("GetDataSourceContents", New Object() {DataSource})
            ' The returned DataSourceDefinition is the same class CreateDataSource takes, so a
            ' definition read here can be passed straight back when copying a data source.
            Return CType(results(0), DataSourceDefinition)
        End Function

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/GetModelDefinition", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function GetModelDefinition(ByVal Model As String) As Byte()
            Dim results() As Object = Me.Invoke("GetModelDefinition", New Object() {Model})
            ' As with report definitions, the model arrives base64-decoded into bytes.
            Return CType(results(0), Byte())
        End Function

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/CreateModel", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Sub CreateModel(ByVal Model As String, ByVal Parent As String, ByVal Definition As Byte(), ByVal Properties As [Property]())
            Me.Invoke("CreateModel", New Object() {Model, Parent, Definition, Properties})
        End Sub

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/GetResourceContents", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function GetResourceContents(ByVal Resource As String, <System.Runtime.InteropServices.Out()> ByRef MimeType As String) As Byte()
            ' Only Resource is sent; the MIME type comes back as an out parameter.
            Dim results() As Object = Me.Invoke("GetResourceContents", New Object() {Resource})
            ' results(1) is MimeType and results(0) the contents, following the return-first order
            ' of Invoke.
            MimeType = CType(results(1), String)
            Return CType(results(0), Byte())
        End Function

        <SoapHeader("ServerInfoHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/CreateResource", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Sub CreateResource(ByVal Resource As String, ByVal Parent As String, ByVal Overwrite As Boolean, ByVal Contents As Byte(), ByVal MimeType As String, ByVal Properties As [Property]())
            ' Contents go out as base64 text, and MimeType is sent alongside them as a plain
            ' string element.
            Me.Invoke("CreateResource", New Object() {Resource, Parent, Overwrite, Contents, MimeType, Properties})
        End Sub
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class ServerInfoHeader
        Inherits SoapHeader
        ''' <summary>
        ''' Both values are copied from the response header of the last call; neither is ever sent
        ''' to the server.
        ''' </summary>
        Public ReportServerVersionNumber As String
        Public ReportServerEdition As String
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class CatalogItem
        ''' <summary>
        ''' Instances are built only by deserializing ListChildren and FindItems responses; the
        ''' explorer keeps each one in a list item or tree node Tag and reads Path and Type from it.
        ''' </summary>
        Public ID As String
        Public Name As String
        Public Path As String
        ''' <summary>
        ''' Type decides the icon, the size column and which context menu entries the explorer
        ''' enables for the item.
        ''' </summary>
        Public Type As ItemTypeEnum
        Public Description As String
        Public Hidden As Boolean
        ''' <summary>
        ''' Value-type fields such as Size, Hidden and the two dates keep their defaults of 0, False
        ''' and DateTime.MinValue when the response leaves the element out.
        ''' </summary>
        Public Size As Integer
        Public CreationDate As DateTime
        Public ModifiedDate As DateTime
        Public CreatedBy As String
        Public ModifiedBy As String
        Public MimeType As String
    End Class

    ''' <summary>
    ''' The serializer maps each member by its name, so the names must match the service's text
    ''' exactly, and a type name not listed here makes deserializing the whole response fail.
    ''' </summary>
    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Public Enum ItemTypeEnum
        Unknown
        Folder
        Report
        Resource
        LinkedReport
        DataSource
        Model
    End Enum

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class [Property]
        ''' <summary>
        ''' Properties are untyped: a number or date is sent as its string text in Value.
        ''' </summary>
        Public Name As String
        Public Value As String
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class Policy
        Public GroupUserName As String
        ''' <summary>
        ''' Each policy pairs one GroupUserName with the roles it holds; SetPolicies sends this
        ''' nested array as given.
        ''' </summary>
        Public Roles As Role()
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class Role
        Public Name As String
        Public Description As String
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class SearchCondition
        ''' <summary>
        ''' Name is the catalog property to search on; the explorer uses "Name" with either Equals
        ''' or Contains.
        ''' </summary>
        Public Name As String
        Public Value As String
        Public Condition As ConditionEnum
        ''' <summary>
        ''' XmlIgnore keeps this flag itself off the wire, and the serializer sends Condition only
        ''' when it is True; left False, even a Condition of Equals is not sent.
        ''' </summary>
        <XmlIgnore()> Public ConditionSpecified As Boolean
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Public Enum ConditionEnum
        ''' <summary>
        ''' Contains is member 0, so it is the value of an unset Condition field.
        ''' </summary>
        Contains
        ''' <summary>
        ''' The brackets only escape the identifier; the serialized text is Equals.
        ''' </summary>
        [Equals]
    End Enum

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Public Enum BooleanOperatorEnum
        ''' <summary>
        ''' And and Or are Visual Basic keywords, so the brackets are required; the serialized text
        ''' has no brackets.
        ''' </summary>
        [And]
        [Or]
    End Enum

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Public Enum SecurityScopeEnum
        ''' <summary>
        ''' The only member, so every ListRoles call sends All.
        ''' </summary>
        All
    End Enum

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class DataSourceDefinition
        Public Extension As String
        Public ConnectString As String
        ''' <summary>
        ''' WindowsCredentials and ImpersonateUser have different handling: WindowsCredentials has
        ''' no Specified flag and is always sent, as False when not set.
        ''' </summary>
        Public WindowsCredentials As Boolean
        Public ImpersonateUser As Boolean
        ''' <summary>
        ''' ImpersonateUser is sent only when this is True, so setting ImpersonateUser alone has no
        ''' effect on the request.
        ''' </summary>
        <XmlIgnore()> Public ImpersonateUserSpecified As Boolean
        Public Prompt As String
        Public UserName As String
        Public Password As String
        Public Enabled As Boolean
        ''' <summary>
        ''' Enabled is sent only when this is True; a definition with Enabled set to True but this
        ''' left False sends no Enabled element.
        ''' </summary>
        <XmlIgnore()> Public EnabledSpecified As Boolean
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class ReportHistorySnapshot
        ''' <summary>
        ''' HistoryID identifies one snapshot in the form DeleteReportHistorySnapshot and LoadReport
        ''' take as their HistoryID argument.
        ''' </summary>
        Public HistoryID As String
        Public CreationDate As DateTime
        Public Size As Integer
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class DataSource
        ''' <summary>
        ''' Only the data source name is mapped from the GetItemDataSources response.
        ''' </summary>
        Public Name As String
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class ReportParameter
        Public Name As String
        Public Type As ParameterTypeEnum
        Public Nullable As Boolean
        ''' <summary>
        ''' State is one of ParameterStateEnum's four members; a state name not listed there makes
        ''' the response fail to deserialize.
        ''' </summary>
        Public State As ParameterStateEnum
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Public Enum ParameterTypeEnum
        ''' <summary>
        ''' The bracketed names are Visual Basic type keywords; brackets escape them, and the
        ''' serialized text is Boolean, DateTime, Integer and String.
        ''' </summary>
        [Boolean]
        [DateTime]
        [Integer]
        Float
        [String]
    End Enum

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Public Enum ParameterStateEnum
        ''' <summary>
        ''' As with the other enums, each name must match the service's text exactly, since
        ''' deserialization matches by name.
        ''' </summary>
        HasValidValue
        MissingValidValue
        HasOutstandingDependencies
        DynamicValuesUnavailable
    End Enum

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class ParameterValue
        ''' <summary>
        ''' Values are sent as strings whatever the parameter's ParameterTypeEnum says.
        ''' </summary>
        Public Name As String
        Public Value As String
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class DataSourceCredentials
        ''' <summary>
        ''' DataSourceName selects which of the report's data sources these credentials apply to
        ''' when sent with GetReportParameters.
        ''' </summary>
        Public DataSourceName As String
        Public UserName As String
        Public Password As String
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class Warning
        ''' <summary>
        ''' Same fields as ReportExecution.Warning but a distinct type, so warnings from
        ''' CreateReport and from Render cannot share one array.
        ''' </summary>
        Public Code As String
        Public Severity As String
        Public ObjectName As String
        Public ObjectType As String
        Public Message As String
    End Class

End Namespace
