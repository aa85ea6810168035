Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.TestStep
''' <summary>
''' Close is 0, Normal 1 and Loose 2, so an unset fit reads as Close.
''' </summary>
Public Enum EnumFitType
    Close
    Normal
    Loose
End Enum
End Namespace
