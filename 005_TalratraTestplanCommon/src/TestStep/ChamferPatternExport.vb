' Builds a display string for a chamfer test step. It substitutes the step's distance and angle
' into a text template shared by every instance, and formats each number to its own precision.
Namespace Talratra.Testplan.Common.TestStep
    Public Class ChamferPatternExport

        Private mTestStep As TestStepChamfer

        Public Shared Property Pattern As String = "<DIST>x<ANGLE>°"

        Public Property ValueType As EnumDimensionType = EnumDimensionType.Other

        Public Sub New(testStep As TestStepChamfer)
            mTestStep = testStep
        End Sub

        Public ReadOnly Property Value() As String
            Get
                Dim result As String = ""
                If Not String.IsNullOrEmpty(Pattern) Then
                    ' Example: Distance 1.5 with Precision 2 and Angle 45 with Precision 0 give
                    ' "1.50x45°" with the default pattern.
                    result = Pattern.Replace("<DIST>", mTestStep.Distance.Value.Value.ToString("N" & mTestStep.Distance.Precision)).Replace("<ANGLE>", mTestStep.Angle.Value.Value.ToString("N" & mTestStep.Angle.Precision))
                End If
                Return result
            End Get
        End Property


    End Class
End Namespace
