Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.Units
''' <summary>
''' Length is 0 and Angle 1; the brackets are optional, as neither name is a keyword.
''' </summary>
Public Enum EnumUnitClass
    [Length]
    [Angle]
End Enum
End Namespace
