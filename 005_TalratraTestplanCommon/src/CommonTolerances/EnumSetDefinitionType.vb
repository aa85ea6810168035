Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.CommonTolerances
''' <summary>
''' TableBased is 0, so an unset definition type defaults to TableBased.
''' </summary>
Public Enum EnumSetDefinitionType
    [TableBased]
    [PrecisionBased]
End Enum
End Namespace
