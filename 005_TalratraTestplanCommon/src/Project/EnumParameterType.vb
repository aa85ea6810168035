Namespace Talratra.Testplan.Common.Project
''' <summary>
''' Text is 0; the brackets let keywords such as Integer, Double and Date serve as member names.
''' </summary>
Public Enum EnumParameterType
    Text
    [Integer]
    [Double]
    [Date]
    [Bool]
End Enum
End Namespace
