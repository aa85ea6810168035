' Holds one row of a table-based tolerance set: a value range from MinValue to MaxValue and the
' lower and upper deviations that apply within it. Clone returns an independent copy of all four
' values.
Namespace Talratra.Testplan.Common.CommonTolerances
	Public Class TableRowInfo
        Public Sub New(MinValue As Double, MaxValue As Double, LowerDeviation As Double, UpperDeviation As Double)
            Me.MinValue = MinValue
            Me.MaxValue = MaxValue
            Me.LowerDeviation = LowerDeviation
            Me.UpperDeviation = UpperDeviation
        End Sub

        Public Property MinValue As Double
        Public Property MaxValue As Double
        Public Property LowerDeviation As Double
        Public Property UpperDeviation As Double

        Public Function Clone() As TableRowInfo
            Return New TableRowInfo(MinValue, MaxValue, LowerDeviation, UpperDeviation)
        End Function
    End Class
End Namespace
