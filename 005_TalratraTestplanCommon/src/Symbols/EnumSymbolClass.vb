' Symbol categories with values 1 to 3; Other is set apart at 100.
Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.Symbols
Public Enum EnumSymbolClass
    GeometricToleranceStandard = 1
    Border = 2
    Surface = 3

    Other = 100
End Enum
End Namespace
