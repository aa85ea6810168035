' Test step kinds with explicit values 0 to 7; Undefined is -1, so a default zero means Dimension.
Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.TestStep
Public Enum EnumTestStepType
    Undefined = -1

    Dimension = 0
    GeometricTolerance = 1
    Surface = 2
    Chamfer = 3
    Hole = 4
    Value = 5
    Text = 6
    HoleSimple = 7
End Enum
End Namespace
