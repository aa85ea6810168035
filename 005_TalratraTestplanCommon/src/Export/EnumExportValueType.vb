Namespace Talratra.Testplan.Common.Export
''' <summary>
''' TestStep is 0 and the default; the brackets let the keyword Property name a member.
''' </summary>
Public Enum EnumExportValueType
    TestStep
    [Property]
    Calculation
End Enum
End Namespace
