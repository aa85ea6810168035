Namespace Talratra.Testplan.Common.Properties
''' <summary>
''' Text is 0 and the default; List is 3 and Check is 4 by implicit numbering.
''' </summary>
Public Enum EnumPropertyType
    Text
    [Integer]
    [Float]
    List
    Check
End Enum
End Namespace
