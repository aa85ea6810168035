' Holds one row of a precision-based tolerance set, pairing a precision with its deviation; Clone
' yields an independent copy of both values.
Namespace Talratra.Testplan.Common.CommonTolerances
	Public Class PrecisionRowInfo
        Public Sub New(Precision As Integer, Deviation As Double)
            Me.Precision = Precision
            Me.Deviation = Deviation
        End Sub

        Public Property Precision As Integer
        Public Property Deviation As Double

        Public Function Clone() As PrecisionRowInfo
            Return New PrecisionRowInfo(Precision, Deviation)
        End Function
    End Class
End Namespace
