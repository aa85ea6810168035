Namespace Talratra.Testplan.Common.Tables
''' <summary>
''' Center is 0, so an unset alignment defaults to Center rather than Left.
''' </summary>
Public Enum EnumColumnAlignment
    Center
    Left
    Right
End Enum
End Namespace
