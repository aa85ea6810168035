Imports Talratra.Testplan.Common.Units

Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' Edits a NominalValue: dimension type, value, precision, unit and deviation. A reference
    ''' value for tolerance-table lookups is entered through frmReferenceValue.
    ''' </summary>
    Public Class uctValue
        Inherits UserControl

        ''' <summary>
        ''' Raised at the end of every Validate run, whether the data passed or not, so a host can
        ''' read ValidatorResult afresh.
        ''' </summary>
        Public Event DataValidated()

        Private ReadOnly tlp As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
        Private ReadOnly cmbDimensionType As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Private ReadOnly txtValue As New TextBox
        ''' <summary>
        ''' The box only takes values from 0 to 8 here, so DisplayData expects NominalValue
        ''' precisions in that range.
        ''' </summary>
        Private ReadOnly numPrecision As New NumericUpDown With {.Maximum = 8}
        Private ReadOnly cmbUnit As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Private ReadOnly cmbDeviationType As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Private ReadOnly txtUpper As New TextBox
        Private ReadOnly txtLower As New TextBox
        Private ReadOnly uctISO As New uctISODeviationValue
        Private ReadOnly numDeviationPrecision As New NumericUpDown With {.Maximum = 8}
        Private ReadOnly btnReference As New Button With {.Text = "Reference value...", .AutoSize = True}
        Private mFormSettingsHandler As Forms.SettingsHandler
        Private mUnitList As List(Of Unit)
        ''' <summary>
        ''' Reference value and unit are not shown on the control; they are carried from DisplayData
        ''' to SaveData and changed only through EditReference.
        ''' </summary>
        Private mReferenceValue As Double?
        Private mReferenceUnit As Unit

        Public Sub New()
            tlp.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 130))
            tlp.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            AddRow("Dimension type", cmbDimensionType)
            AddRow("Value", txtValue)
            AddRow("Precision", numPrecision)
            AddRow("Unit", cmbUnit)
            AddRow("Deviation type", cmbDeviationType)
            AddRow("Upper deviation", txtUpper)
            AddRow("Lower deviation", txtLower)
            AddRow("ISO deviation", uctISO)
            AddRow("Deviation precision", numDeviationPrecision)
            AddRow("", btnReference)
            Controls.Add(tlp)
            ' Each edit of the value or an explicit deviation, a deviation type change or an ISO
            ' change runs Validate at once, so the enabled states and ValidatorResult follow the
            ' input.
            For Each c As Control In {txtValue, txtUpper, txtLower}
                AddHandler c.TextChanged, Sub() Validate()
            Next
            AddHandler cmbDeviationType.SelectedIndexChanged, Sub() Validate()
            AddHandler uctISO.DataChanged, Sub() Validate()
            AddHandler btnReference.Click, AddressOf EditReference
        End Sub

        Private Sub AddRow(Caption As String, Editor As Control)
            Dim row = tlp.RowCount
            tlp.RowCount += 1
            tlp.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            tlp.Controls.Add(New Label With {.Text = Caption, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, row)
            ' Buttons keep their auto size instead of stretching across the column.
            If Not TypeOf Editor Is Button Then Editor.Dock = DockStyle.Fill
            tlp.Controls.Add(Editor, 1, row)
        End Sub

        Public Property ValidatorResult As New ValidatorResult

        ''' <summary>
        ''' Items are appended, not replaced, so Init is meant to run once and before DisplayData,
        ''' which can only select entries these lists already hold.
        ''' </summary>
        Public Sub Init(DimensionTypes As List(Of DimensionTypeInfo), ActivateDimensionType As Boolean, UnitList As List(Of Unit), DeviationTypes As List(Of DeviationTypeInfo), ReferenceValueAvailable As Boolean, FormSettingsHandler As Forms.SettingsHandler)
            mFormSettingsHandler = FormSettingsHandler
            mUnitList = UnitList
            cmbDimensionType.Items.AddRange(DimensionTypes.ToArray())
            cmbDimensionType.Enabled = ActivateDimensionType
            cmbUnit.Items.AddRange(UnitList.ToArray())
            cmbDeviationType.Items.AddRange(DeviationTypes.ToArray())
            btnReference.Visible = ReferenceValueAvailable
        End Sub

        Public Sub DisplayData(Value As NominalValue)
            ' When no listed type matches, FirstOrDefault gives Nothing and the combo box is left
            ' without a selection; SaveData then keeps the old ValueType.
            cmbDimensionType.SelectedItem = cmbDimensionType.Items.Cast(Of DimensionTypeInfo).FirstOrDefault(Function(t) t.DimensionType = Value.ValueType)
            txtValue.Text = If(Value.Value.HasValue, Value.Value.Value.ToString(), "")
            numPrecision.Value = Value.Precision
            ' The unit is selected only if an equal Unit is among the items from Init; otherwise
            ' the combo box has no selection.
            cmbUnit.SelectedItem = Value.Unit
            cmbDeviationType.SelectedItem = cmbDeviationType.Items.Cast(Of DeviationTypeInfo).FirstOrDefault(Function(t) t.DeviationType = Value.Deviation.DeviationType)
            txtUpper.Text = If(Value.Deviation.UpperDeviation.HasValue, Value.Deviation.UpperDeviation.Value.ToString(), "")
            txtLower.Text = If(Value.Deviation.LowerDeviation.HasValue, Value.Deviation.LowerDeviation.Value.ToString(), "")
            uctISO.Value = Value.Deviation.ISODeviation
            numDeviationPrecision.Value = Value.Deviation.Precision
            mReferenceValue = Value.Deviation.ReferenceValue
            mReferenceUnit = Value.Deviation.ReferenceUnit
            ' Validate sets which deviation fields are enabled, so it runs after all controls are
            ' filled.
            Validate()
        End Sub

        Public Sub SaveData(Value As NominalValue)
            If cmbDimensionType.SelectedItem IsNot Nothing Then Value.ValueType = CType(cmbDimensionType.SelectedItem, DimensionTypeInfo).DimensionType
            ' Empty or non-numeric text is saved as no value rather than as zero.
            Value.Value = ParseValue(txtValue.Text)
            Value.Precision = CInt(numPrecision.Value)
            If cmbUnit.SelectedItem IsNot Nothing Then Value.Unit = CType(cmbUnit.SelectedItem, Unit)
            If cmbDeviationType.SelectedItem IsNot Nothing Then Value.Deviation.DeviationType = CType(cmbDeviationType.SelectedItem, DeviationTypeInfo).DeviationType
            Value.Deviation.UpperDeviation = ParseValue(txtUpper.Text)
            Value.Deviation.LowerDeviation = ParseValue(txtLower.Text)
            ' A missing ISO text is stored as an empty string.
            Value.Deviation.ISODeviation = If(uctISO.Value, "")
            Value.Deviation.Precision = CInt(numDeviationPrecision.Value)
            Value.Deviation.ReferenceValue = mReferenceValue
            Value.Deviation.ReferenceUnit = mReferenceUnit
        End Sub

        ''' <summary>
        ''' Parses with the current culture: "" or "abc" give Nothing, and "2.5" gives 2.5 where the
        ''' dot is the decimal separator.
        ''' </summary>
        Private Shared Function ParseValue(Text As String) As Double?
            Dim d As Double
            If Double.TryParse(Text, d) Then Return d
            Return Nothing
        End Function

        ''' <summary>
        ''' The value must be a number; explicit deviations must be numbers when that type is chosen
        ''' and the ISO text must not be empty for ISO. The result number tells the field: 1 value,
        ''' 2 deviation, 3 ISO.
        ''' </summary>
        Private Shadows Sub Validate()
            ' With no deviation type chosen, everything behaves as None: explicit and ISO fields
            ' are disabled and only the value is checked.
            Dim type = If(cmbDeviationType.SelectedItem Is Nothing, EnumDeviationType.None, CType(cmbDeviationType.SelectedItem, DeviationTypeInfo).DeviationType)
            txtUpper.Enabled = type = EnumDeviationType.Value
            txtLower.Enabled = type = EnumDeviationType.Value
            uctISO.Activated = type = EnumDeviationType.ISO
            ' The ISO error mark is cleared on every run and set again only when the ISO check
            ' below is the one that fails.
            uctISO.ErrorActive = False
            ' Checks run in order and stop at the first failure, so one field is reported: a value
            ' of "abc" with an empty ISO text gives 1, not 3.
            If Not ParseValue(txtValue.Text).HasValue Then
                ValidatorResult = New ValidatorResult(1)
            ElseIf type = EnumDeviationType.Value AndAlso (Not ParseValue(txtUpper.Text).HasValue OrElse Not ParseValue(txtLower.Text).HasValue) Then
                ValidatorResult = New ValidatorResult(2)
            ElseIf type = EnumDeviationType.ISO AndAlso String.IsNullOrWhiteSpace(uctISO.Value) Then
                ValidatorResult = New ValidatorResult(3)
                uctISO.ErrorActive = True
            Else
                ValidatorResult = New ValidatorResult()
            End If
            RaiseEvent DataValidated()
        End Sub

        Private Sub EditReference(sender As Object, e As EventArgs)
            Using form As New frmReferenceValue(mFormSettingsHandler)
                form.Init(mUnitList)
                ' A missing reference value starts the dialog at 0, and a missing reference unit
                ' falls back to the unit chosen above, or Nothing when none is.
                form.DisplayData(mReferenceValue.GetValueOrDefault(), CInt(numPrecision.Value), If(mReferenceUnit, TryCast(cmbUnit.SelectedItem, Unit)))
                ' Cancelling keeps the earlier reference; a new one reaches the NominalValue only
                ' on the next SaveData, and it does not run Validate.
                If form.ShowDialog(Me) = DialogResult.OK Then
                    mReferenceValue = form.ReferenceValue
                    mReferenceUnit = form.ReferenceUnit
                End If
            End Using
        End Sub
    End Class
End Namespace
