Imports Talratra.Testplan.Common.CommonTolerances

Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' Edits the nominal value and the dimension class of a TestStepDimension.
    ''' </summary>
    Public Class uctDimension2
        Inherits TestStepControl

        ''' <summary>
        ''' This working copy is bound to the nominal value row. The step's NominalValue changes
        ''' only in SaveData.
        ''' </summary>
        Private mValue As New NominalValue(EnumDimensionType.Length)
        Private cmbDimensionClass As ComboBox

        Public Sub New(FormSettingsHandler As Forms.SettingsHandler)
            MyBase.New(FormSettingsHandler)
            AddValue("Nominal value", mValue, DimensionTypeInfo.GetList(), True)
            ' The combo lists every entry of DimensionClassInfo.DimensionClasses.
            cmbDimensionClass = AddCombo("Dimension class", DimensionClassInfo.DimensionClasses)
        End Sub

        Protected Overrides Sub ShowStep(TestStep As TestStepBase)
            ' The value is copied before ShowValues so that the row shows this step's value.
            CType(TestStep, TestStepDimension).NominalValue.CopyTo(mValue)
            cmbDimensionClass.SelectedItem = DimensionClassInfo.GetDimensionClassByType(TestStep.DimensionClass)
            ShowValues()
        End Sub

        Public Overrides Sub SaveData(CurrentTestStep As TestStepBase)
            mValue.CopyTo(CType(CurrentTestStep, TestStepDimension).NominalValue)
            ' When no class is selected, the step keeps its previous dimension class.
            If cmbDimensionClass.SelectedItem IsNot Nothing Then CurrentTestStep.DimensionClass = CType(cmbDimensionClass.SelectedItem, DimensionClassInfo).Type
        End Sub
    End Class
End Namespace
