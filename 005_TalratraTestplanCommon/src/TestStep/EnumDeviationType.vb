' Deviation kinds: None, Value, ISO, MIN or MAX; None is the zero default.
Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.TestStep
Public Enum EnumDeviationType
    None

    Value
    ISO
    MIN
    MAX
End Enum
End Namespace
