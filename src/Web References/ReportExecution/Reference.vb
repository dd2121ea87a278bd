'------------------------------------------------------------------------------
' Web reference proxy for the report server's ReportExecution2005.asmx (SOAP 1.1,
' document/literal), holding only the operations and types the program calls.
' The caller sets Url.
'------------------------------------------------------------------------------

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ReportExecution

    <System.ComponentModel.DesignerCategory("code"), _
     WebServiceBinding(Name:="ReportExecutionServiceSoap", [Namespace]:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class ReportExecutionService
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' LoadReport fills this from its response header and Render sends it back, so on one
        ''' instance LoadReport must run before Render to tie the render to the loaded report; a
        ''' later LoadReport replaces the value.
        ''' </summary>
        Public ExecutionHeaderValue As ExecutionHeader

        ''' <summary>
        ''' Direction Out means the header is read from the response into ExecutionHeaderValue, and
        ''' nothing from it is sent with this request.
        ''' </summary>
        <SoapHeader("ExecutionHeaderValue", Direction:=SoapHeaderDirection.Out), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/LoadReport", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Sub LoadReport(ByVal Report As String, ByVal HistoryID As String)
            Me.Invoke("LoadReport", New Object() {Report, HistoryID})
        End Sub

        ''' <summary>
        ''' With no direction given, the header is sent with the request and carries whatever
        ''' ExecutionHeaderValue holds, which is Nothing if LoadReport was never called on this
        ''' instance.
        ''' </summary>
        <SoapHeader("ExecutionHeaderValue"), _
         SoapDocumentMethod("http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices/Render", RequestNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", ResponseNamespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Render(ByVal Format As String, ByVal DeviceInfo As String, <System.Runtime.InteropServices.Out()> ByRef Extension As String, <System.Runtime.InteropServices.Out()> ByRef MimeType As String, <System.Runtime.InteropServices.Out()> ByRef Encoding As String, <System.Runtime.InteropServices.Out()> ByRef Warnings As Warning(), <System.Runtime.InteropServices.Out()> ByRef StreamIds As String()) As Byte()
            ' Invoke returns the return value first and then the out parameters in declaration
            ' order, so indices 1 to 5 map to Extension, MimeType, Encoding, Warnings and
            ' StreamIds.
            Dim results() As Object = Me.Invoke("Render", New Object() {Format, DeviceInfo})
            Extension = CType(results(1), String)
            MimeType = CType(results(2), String)
            Encoding = CType(results(3), String)
            Warnings = CType(results(4), Warning())
            StreamIds = CType(results(5), String())
            Return CType(results(0), Byte())
        End Function
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class ExecutionHeader
        Inherits SoapHeader
        ''' <summary>
        ''' Carries the identity of the loaded execution from the LoadReport response to the Render
        ''' request.
        ''' </summary>
        Public ExecutionID As String
    End Class

    <XmlType(Namespace:="http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices")> _
    Partial Public Class Warning
        ''' <summary>
        ''' Same fields as ReportService.Warning but a distinct type, so an array of one cannot be
        ''' cast to the other.
        ''' </summary>
        Public Code As String
        Public Severity As String
        Public ObjectName As String
        Public ObjectType As String
        Public Message As String
    End Class

End Namespace
