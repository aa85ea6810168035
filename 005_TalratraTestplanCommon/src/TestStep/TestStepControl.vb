Imports Talratra.Testplan.Common.Units

Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' Base of the controls that edit the values of one kind of test step in frmEditTestStep: a
    ''' column of captioned rows. Nominal values are edited on working copies, which the derived
    ''' class fills in ShowStep and writes back in SaveData, through frmValue.
    ''' </summary>
    Public MustInherit Class TestStepControl
        Inherits UserControl
        Implements ITestStepControl

        ''' <summary>
        ''' Passed on to every frmValue opened from this control.
        ''' </summary>
        Protected ReadOnly FormSettingsHandler As Forms.SettingsHandler
        ''' <summary>
        ''' Three columns: a 140-pixel caption, the editor filling the rest and a 32-pixel slot for
        ''' an optional button; Dock Top with AutoSize lets the height grow with the rows.
        ''' </summary>
        Protected ReadOnly Grid As New TableLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .ColumnCount = 3}
        ''' <summary>
        ''' Set by every editor's change events and by EditValue; DisplayData clears it and
        ''' ResetData sets it.
        ''' </summary>
        Protected Changed As Boolean
        ''' <summary>
        ''' Each working copy and the read-only box that shows it; ShowValues refreshes every box
        ''' from this map.
        ''' </summary>
        Private ReadOnly mValueBoxes As New Dictionary(Of NominalValue, TextBox)

        Protected Sub New(FormSettingsHandler As Forms.SettingsHandler)
            Me.FormSettingsHandler = FormSettingsHandler
            Dock = DockStyle.Fill
            Grid.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 140))
            Grid.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Grid.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 32))
            Controls.Add(Grid)
        End Sub

        ''' <summary>
        ''' Default is a new, empty ValidatorResult; derived controls can override it.
        ''' </summary>
        Public Overridable ReadOnly Property ValidatorResult As ValidatorResult Implements ITestStepControl.ValidatorResult
            Get
                Return New ValidatorResult()
            End Get
        End Property

        Public ReadOnly Property AutoScrollHeight As Integer Implements ITestStepControl.AutoScrollHeight
            Get
                ' Preferred height of the grid at the current width, with 0 leaving the height
                ' unconstrained.
                Return Grid.GetPreferredSize(New Size(Width, 0)).Height
            End Get
        End Property

        Public ReadOnly Property DataChanged As Boolean Implements ITestStepControl.DataChanged
            Get
                Return Changed
            End Get
        End Property

        Public Sub DisplayData(CurrentTestStep As TestStepBase) Implements ITestStepControl.DisplayData
            ShowStep(CurrentTestStep)
            ' Reset after ShowStep, because filling the fields raises TextChanged and
            ' SelectedIndexChanged, which set Changed; showing a step is not an edit.
            Changed = False
        End Sub

        Public Sub ResetData(InitialTestStep As TestStepBase) Implements ITestStepControl.ResetData
            ShowStep(InitialTestStep)
            ' Unlike DisplayData, the reloaded initial values count as a change, so DataChanged
            ' reports True.
            Changed = True
        End Sub

        Public MustOverride Sub SaveData(CurrentTestStep As TestStepBase) Implements ITestStepControl.SaveData

        ''' <summary>
        ''' Fills the working copies and the fields from the step.
        ''' </summary>
        Protected MustOverride Sub ShowStep(TestStep As TestStepBase)

        Protected Sub AddRow(Caption As String, Editor As Control, Optional Button As Control = Nothing)
            ' The new row's index is the old RowCount: the first call uses row 0 and leaves
            ' RowCount at 1.
            Dim row = Grid.RowCount
            Grid.RowCount += 1
            Grid.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            Grid.Controls.Add(New Label With {.Text = Caption, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, row)
            Editor.Dock = DockStyle.Fill
            Grid.Controls.Add(Editor, 1, row)
            ' Without a button the third cell of the row stays empty.
            If Button IsNot Nothing Then Grid.Controls.Add(Button, 2, row)
        End Sub

        Protected Function AddText(Caption As String) As TextBox
            Dim box As New TextBox
            ' Fires for text set by ShowStep too; DisplayData clears the flag afterwards.
            AddHandler box.TextChanged, Sub() Changed = True
            AddRow(Caption, box)
            Return box
        End Function

        Protected Function AddCombo(Caption As String, Items As IEnumerable) As ComboBox
            ' DropDownList limits the choice to the given items; each item shows its ToString
            ' text, e.g. a ComboValue's DisplayName.
            Dim box As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
            For Each item In Items
                box.Items.Add(item)
            Next
            AddHandler box.SelectedIndexChanged, Sub() Changed = True
            AddRow(Caption, box)
            Return box
        End Function

        ''' <summary>
        ''' A read-only text of the value with a button that opens frmValue on the working copy.
        ''' </summary>
        Protected Sub AddValue(Caption As String, Value As NominalValue, DimensionTypes As List(Of DimensionTypeInfo), ActivateDimensionType As Boolean)
            ' Read-only; its text is written only by ShowValues.
            Dim box As New TextBox With {.ReadOnly = True}
            Dim button As New Button With {.Text = "...", .Width = 28}
            ' The lambda holds this working copy, so each button edits its own value.
            AddHandler button.Click, Sub() EditValue(Value, DimensionTypes, ActivateDimensionType)
            ' Indexer assignment, so a second AddValue with the same value replaces its box in the
            ' map.
            mValueBoxes(Value) = box
            AddRow(Caption, box, button)
        End Sub

        Private Sub EditValue(Value As NominalValue, DimensionTypes As List(Of DimensionTypeInfo), ActivateDimensionType As Boolean)
            ' Angle values get angle units, every other type length units.
            Dim unitClass = If(Value.ValueType = EnumDimensionType.Angle, EnumUnitClass.Angle, EnumUnitClass.Length)
            Using form As New frmValue(FormSettingsHandler)
                form.Init(DimensionTypes, ActivateDimensionType, Unit.GetByUnitClass(unitClass), True, DeviationTypeInfo.GetDeviationTypeList())
                form.DisplayData(Value)
                ' Only OK writes the form's data into the working copy and marks the control
                ' changed; Cancel leaves both untouched.
                If form.ShowDialog(Me) = DialogResult.OK Then
                    form.SaveData(Value)
                    Changed = True
                    ' Refreshes all boxes, not just the edited one.
                    ShowValues()
                End If
            End Using
        End Sub

        ''' <summary>
        ''' Writes each working copy into its read-only box, e.g. "12.500 mm +0.1/-0.1" or "10.000 mm H7".
        ''' </summary>
        Protected Sub ShowValues()
            For Each pair In mValueBoxes
                pair.Value.Text = FormatValue(pair.Key)
            Next
        End Sub

        Public Shared Function FormatValue(Value As NominalValue) As String
            ' N format follows the current culture, e.g. 1234.5 with precision 3 gives 1,234.500
            ' under en-US; a missing value gives an empty number, so the text starts with the
            ' unit's leading space.
            Dim text = If(Value.Value.HasValue, Value.Value.Value.ToString("N" & Value.Precision), "")
            If Value.Unit IsNot Nothing Then text &= " " & Value.Unit.Unit
            ' DeviationType None adds no deviation text.
            Select Case Value.Deviation.DeviationType
                Case EnumDeviationType.Value
                    ' Upper before lower, each with a sign and at most three decimals; zero shows
                    ' as 0, e.g. upper 0.05 and lower 0 give +0.05/0.
                    text &= String.Format(" {0:+0.###;-0.###;0}/{1:+0.###;-0.###;0}", Value.Deviation.UpperDeviation.GetValueOrDefault(), Value.Deviation.LowerDeviation.GetValueOrDefault())
                Case EnumDeviationType.ISO
                    text &= " " & Value.Deviation.ISODeviation
                Case EnumDeviationType.MIN, EnumDeviationType.MAX
                    text &= " " & DeviationTypeInfo.GetDeviationType(Value.Deviation.DeviationType).DisplayName
            End Select
            Return text
        End Function

    End Class
End Namespace
