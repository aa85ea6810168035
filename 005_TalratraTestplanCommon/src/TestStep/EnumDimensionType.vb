' Dimension kinds with fixed values 0 to 3; Other is placed at 100.
Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.TestStep
Public Enum EnumDimensionType
    Length = 0
    Radius = 1
    Angle = 2
    Diameter = 3

    Other = 100
End Enum
End Namespace
