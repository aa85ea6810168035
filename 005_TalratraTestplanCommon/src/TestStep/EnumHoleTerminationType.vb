Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.TestStep
''' <summary>
''' Distance is 0, so an uninitialized termination defaults to Distance rather than ThroughAll.
''' </summary>
Public Enum EnumHoleTerminationType
    Distance
    ThroughAll
End Enum
End Namespace
