' Lists the dimension classes: length, broken edges, angle and Undefined.
Namespace Talratra.Testplan.Common.CommonTolerances
Public Enum EnumDimensionClass
    Length
    BrokenEdges
    Angle
    Undefined
End Enum
End Namespace
