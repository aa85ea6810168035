Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.TestStep
''' <summary>
''' Drilled is 0 and the default for an unset value; Countersink is 3.
''' </summary>
Public Enum EnumDrillType
    Drilled
    Counterbore
    Spotface
    Countersink
End Enum
End Namespace
