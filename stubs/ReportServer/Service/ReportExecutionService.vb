' Stand-in for a SQL Server Reporting Services 2005 report server: its ReportExecution2005 web
' service (ReportExecution2005.asmx). LoadReport starts an execution of the report's current
' definition or of a snapshot, Render renders it with the plain stand-in renderer.
Imports System.Runtime.InteropServices
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace ReportServerStandIn

    <WebService(Namespace:=Catalog.Ns, Name:="ReportExecutionService")>
    Public Class ReportExecutionService
        Inherits WebService

        Private Class Execution
            Public Name As String
            Public Definition As Byte()
        End Class

        ' Kept for the life of the process, by ExecutionID.
        Private Shared ReadOnly Executions As New Dictionary(Of String, Execution)

        Public ExecutionHeaderValue As ExecutionHeader

        <WebMethod(), SoapHeader("ExecutionHeaderValue", Direction:=SoapHeaderDirection.Out)>
        Public Sub LoadReport(ByVal Report As String, ByVal HistoryID As String)
            SyncLock Catalog.Lock
                Dim e As Entry = Catalog.GetEntry(Report, ItemTypeEnum.Report)
                Dim x As New Execution
                x.Name = e.Item.Name
                x.Definition = If(String.IsNullOrEmpty(HistoryID), e.Content, Catalog.GetSnapshot(e, HistoryID).Definition)
                ExecutionHeaderValue = New ExecutionHeader
                ExecutionHeaderValue.ExecutionID = Guid.NewGuid().ToString("N")
                ' Entries here are never removed, while a report server ends an execution session
                ' after a timeout.
                Executions.Add(ExecutionHeaderValue.ExecutionID, x)
            End SyncLock
        End Sub

        <WebMethod(), SoapHeader("ExecutionHeaderValue", Direction:=SoapHeaderDirection.In)>
        Public Function Render(ByVal Format As String, ByVal DeviceInfo As String, <Out()> ByRef Extension As String, <Out()> ByRef MimeType As String, <Out()> ByRef Encoding As String, <Out()> ByRef Warnings As Warning(), <Out()> ByRef StreamIds As String()) As Byte()
            Dim x As Execution = Nothing
            SyncLock Catalog.Lock
                If ExecutionHeaderValue Is Nothing OrElse ExecutionHeaderValue.ExecutionID Is Nothing OrElse Not Executions.TryGetValue(ExecutionHeaderValue.ExecutionID, x) Then
                    Throw Catalog.Fault("rsExecutionNotFound", "There is no execution for this request; LoadReport starts one.")
                End If
            End SyncLock
            Warnings = New Warning() {}
            StreamIds = New String() {}
            ' DeviceInfo goes unused here, while a report server reads rendering settings, such as
            ' the image output format, from it.
            Return Renderer.Render(Format, x.Name, x.Definition, Extension, MimeType, Encoding)
        End Function

    End Class

End Namespace
