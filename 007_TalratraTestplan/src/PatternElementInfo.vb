' Describes one slot of a pattern. Parse gives the slot the number at its Position index.
' Tolerance makes it the previous value's tolerance, while Exported or Quantity put its value into
' the output.
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.CommonTolerances

Public Class PatternElementInfo

    Public Property Name As String
    Public Property Exported As Boolean
    Public Property Quantity As Boolean
    Public Property Tolerance As Boolean
    Public Property Position As Integer

    Public Property DimensionClass As EnumDimensionClass

    Public Property TargetValue As Common.TestStep.TestStepValueInfo = Nothing

    ''' <summary>
    ''' Member-wise copy; TargetValue is shared with the original rather than copied.
    ''' </summary>
    Public Function Clone() As PatternElementInfo
        Return New PatternElementInfo With {.Name = Name, .Exported = Exported, .Quantity = Quantity, .Position = Position, .Tolerance = Tolerance, .DimensionClass = DimensionClass, .TargetValue = TargetValue}
    End Function

End Class
