' Stand-in for a SQL Server Reporting Services 2005 report server: the types that its
' ReportService2005 and ReportExecution2005 web services send and receive.
Imports System.Web.Services.Protocols

Namespace ReportServerStandIn

    Public Class ServerInfoHeader
        Inherits SoapHeader
        Public ReportServerVersionNumber As String
        Public ReportServerEdition As String
    End Class

    Public Class ExecutionHeader
        Inherits SoapHeader
        Public ExecutionID As String
    End Class

    Public Class CatalogItem
        Public ID As String
        Public Name As String
        Public Path As String
        Public Type As ItemTypeEnum
        Public Description As String
        Public Hidden As Boolean
        Public Size As Integer
        Public CreationDate As DateTime
        Public ModifiedDate As DateTime
        Public CreatedBy As String
        Public ModifiedBy As String
        Public MimeType As String
    End Class

    Public Enum ItemTypeEnum
        Unknown
        Folder
        Report
        Resource
        LinkedReport
        DataSource
        Model
    End Enum

    Public Class [Property]
        Public Name As String
        Public Value As String
    End Class

    Public Class Policy
        Public GroupUserName As String
        Public Roles As Role()
    End Class

    Public Class Role
        Public Name As String
        Public Description As String
    End Class

    Public Class SearchCondition
        Public Name As String
        Public Value As String
        Public Condition As ConditionEnum
        Public ConditionSpecified As Boolean
    End Class

    Public Enum ConditionEnum
        Contains
        [Equals]
    End Enum

    Public Enum BooleanOperatorEnum
        [And]
        [Or]
    End Enum

    ''' <summary>
    ''' Only All is declared here, while the report server's SecurityScopeEnum also has System and
    ''' Catalog.
    ''' </summary>
    Public Enum SecurityScopeEnum
        All
    End Enum

    Public Class DataSourceDefinition
        Public Extension As String
        Public ConnectString As String
        Public WindowsCredentials As Boolean
        Public ImpersonateUser As Boolean
        Public ImpersonateUserSpecified As Boolean
        Public Prompt As String
        Public UserName As String
        Public Password As String
        Public Enabled As Boolean
        Public EnabledSpecified As Boolean
    End Class

    Public Class ReportHistorySnapshot
        Public HistoryID As String
        Public CreationDate As DateTime
        Public Size As Integer
    End Class

    ''' <summary>
    ''' Only Name is carried here, while the service's DataSource also holds an Item with the data
    ''' source's definition or a reference to a shared one.
    ''' </summary>
    Public Class DataSource
        Public Name As String
    End Class

    Public Class ReportParameter
        Public Name As String
        Public Type As ParameterTypeEnum
        Public Nullable As Boolean
        Public State As ParameterStateEnum
    End Class

    Public Enum ParameterTypeEnum
        [Boolean]
        [DateTime]
        [Integer]
        Float
        [String]
    End Enum

    Public Enum ParameterStateEnum
        HasValidValue
        MissingValidValue
        HasOutstandingDependencies
        DynamicValuesUnavailable
    End Enum

    Public Class ParameterValue
        Public Name As String
        Public Value As String
    End Class

    Public Class DataSourceCredentials
        Public DataSourceName As String
        Public UserName As String
        Public Password As String
    End Class

    Public Class Warning
        Public Code As String
        Public Severity As String
        Public ObjectName As String
        Public ObjectType As String
        Public Message As String
    End Class

End Namespace
