Namespace Talratra.Testplan.Common.Calculations
''' <summary>
''' Text is 0 and the default for an unset value; the brackets let the keyword Integer serve as a
''' member name.
''' </summary>
Public Enum EnumResultType
    Text
    [Integer]
    [Float]
End Enum
End Namespace
