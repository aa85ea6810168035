' Surface direction kinds: Undefined is the zero value, followed by seven named directions.
Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.TestStep
Public Enum EnumSurfaceDirection
    Undefined
    Parallel
    Rectangular
    Crossed
    MultipleDirection
    Centric
    Radial
    Undirected
End Enum
End Namespace
