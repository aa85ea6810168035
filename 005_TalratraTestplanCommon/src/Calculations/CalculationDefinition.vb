' Holds one calculation's id, name, result type, export type and formula text, with no behavior of
' its own.
Namespace Talratra.Testplan.Common.Calculations
Public Class CalculationDefinition
    Public Property Id As Guid
    Public Property Name As String
    Public Property ResultType As EnumResultType
    Public Property ExportType As Export.ExportTypeInfo
    Public Property Formula As String
End Class
End Namespace
