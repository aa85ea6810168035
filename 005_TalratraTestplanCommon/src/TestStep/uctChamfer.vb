Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' Edits the distance and the angle of a TestStepChamfer.
    ''' </summary>
    Public Class uctChamfer
        Inherits TestStepControl

        ''' <summary>
        ''' These are working copies that the editor rows bind to. The chamfer itself changes only
        ''' in SaveData.
        ''' </summary>
        Private mDistance As New NominalValue(EnumDimensionType.Length)
        Private mAngle As New NominalValue(EnumDimensionType.Angle)

        Public Sub New()
            ' No settings handler is passed to the base control.
            MyBase.New(Nothing)
            AddValue(My.Resources.TestStepValue_Chamfer_Distance, mDistance, DimensionTypeInfo.GetDistanceTypes(), False)
            AddValue(My.Resources.TestStepValue_Chamfer_Angle, mAngle, DimensionTypeInfo.GetAngleTypes(), False)
        End Sub

        Protected Overrides Sub ShowStep(TestStep As TestStepBase)
            Dim chamfer = CType(TestStep, TestStepChamfer)
            ' The step's values are copied into the working copies before ShowValues, so the rows
            ' show this chamfer's data.
            chamfer.Distance.CopyTo(mDistance)
            chamfer.Angle.CopyTo(mAngle)
            ShowValues()
        End Sub

        Public Overrides Sub SaveData(CurrentTestStep As TestStepBase)
            Dim chamfer = CType(CurrentTestStep, TestStepChamfer)
            ' The edits are copied back into the chamfer's own NominalValue objects; the objects
            ' themselves are not replaced.
            mDistance.CopyTo(chamfer.Distance)
            mAngle.CopyTo(chamfer.Angle)
        End Sub
    End Class
End Namespace
