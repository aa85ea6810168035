' Surface kinds numbered from 1 to 3, so a zero value matches no member.
Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.TestStep
Public Enum EnumSurfaceType
    [Default] = 1
    MachiningRequired
    MaterialRemovalProhibited
End Enum
End Namespace
