' Drill point kinds: Flat or Angle, with Undefined as the zero value.
Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.TestStep
Public Enum EnumDrillPointType
    Undefined
    Flat
    Angle
End Enum
End Namespace
