Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' Edits the value, precision and unit of a TestStepValue. frmEditTestStep places no control for
    ''' a value step, so uctTestStep adds this one.
    ''' </summary>
    Public Class uctTestStepValue
        Inherits TestStepControl

        Private ReadOnly txtValue As TextBox
        Private ReadOnly numPrecision As New NumericUpDown With {.Minimum = 0, .Maximum = 10}
        Private ReadOnly txtUnit As TextBox

        Public Sub New(FormSettingsHandler As Forms.SettingsHandler)
            MyBase.New(FormSettingsHandler)
            txtValue = AddText("Value")
            AddRow("Precision", numPrecision)
            AddHandler numPrecision.ValueChanged, Sub() Changed = True
            txtUnit = AddText("Unit")
        End Sub

        Public Overrides ReadOnly Property ValidatorResult As ValidatorResult
            Get
                ' Double.TryParse only decides whether the text is a number; the parsed number is
                ' thrown away. An empty result passes, and ValidatorResult(1) names the value
                ' field, the same numbering uctValue uses.
                Return If(Double.TryParse(txtValue.Text, New Double), New ValidatorResult(), New ValidatorResult(1))
            End Get
        End Property

        Protected Overrides Sub ShowStep(TestStep As TestStepBase)
            Dim ValueStep = CType(TestStep, TestStepValue)
            txtValue.Text = ValueStep.NominalValue.ToString()
            ' NumericUpDown rejects a Value outside Minimum and Maximum, so the stored precision
            ' is clamped into 0 to 10 first: 12 shows as 10, -1 as 0.
            numPrecision.Value = Math.Max(0, Math.Min(10, ValueStep.Precision))
            txtUnit.Text = ValueStep.Unit
        End Sub

        Public Overrides Sub SaveData(CurrentTestStep As TestStepBase)
            Dim ValueStep = CType(CurrentTestStep, TestStepValue)
            ' Double.Parse throws on text that is not a number, so this relies on ValidatorResult
            ' having accepted txtValue.
            ValueStep.NominalValue = Double.Parse(txtValue.Text)
            ValueStep.Precision = CInt(numPrecision.Value)
            ValueStep.Unit = txtUnit.Text
        End Sub
    End Class
End Namespace
