Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.TestStep
''' <summary>
''' SimpleHole is 0 and the default; TaperTappedHole is 3.
''' </summary>
Public Enum EnumHoleType
    SimpleHole
    ClearanceHole
    TappedHole
    TaperTappedHole
End Enum
End Namespace
