Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' The part of the test step editor that all step kinds share: number, name, text, readings,
    ''' stamp angle and custom properties, with the Save, Cancel and Reset buttons. The control for
    ''' the step kind is placed in panControls and shown and saved together with these fields.
    ''' </summary>
    Public Class uctTestStep
        Inherits UserControl

        ''' <summary>
        ''' Inserted is True only when the user agreed to insert at a number already in use.
        ''' </summary>
        Public Event TestStepSaved(CurrentTestStep As TestStepBase, Inserted As Boolean)
        Public Event ActionCanceled()
        Public Event TestStepReset()

        ''' <summary>
        ''' panMain scrolls over both the shared fields and the step control.
        ''' </summary>
        Public ReadOnly panMain As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True}
        Public ReadOnly panControls As New Panel With {.Dock = DockStyle.Top}
        ''' <summary>
        ''' There are two columns: the captions on the left and the editors on the right.
        ''' </summary>
        Private ReadOnly tlpFields As New TableLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .ColumnCount = 2}
        Private ReadOnly txtNumber As New TextBox
        Private ReadOnly txtName As New TextBox
        Private ReadOnly txtText As New TextBox
        Private ReadOnly txtType As New TextBox With {.ReadOnly = True}
        Private ReadOnly txtPosition As New TextBox With {.ReadOnly = True}
        ''' <summary>
        ''' Readings range from 1 to 100. The CheckChanged handler below keeps the checked state and
        ''' the count consistent.
        ''' </summary>
        Private ReadOnly uctMultiValue As New uctCheckNumeric With {.Minimum = 1, .Maximum = 100}
        ''' <summary>
        ''' The stamp angle is limited to -360 to 360; ShowFields clamps any step value into this
        ''' range.
        ''' </summary>
        Private ReadOnly numAngle As New NumericUpDown With {.Minimum = -360, .Maximum = 360}
        Private ReadOnly btnProperties As New Button With {.Text = "Properties...", .AutoSize = True}
        Private ReadOnly btnSave As New Button With {.Text = "Save", .AutoSize = True}
        Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .AutoSize = True}
        Private ReadOnly btnReset As New Button With {.Text = "Reset", .AutoSize = True}

        Private mSettings As EditTestStepSettings
        Private mFormSettingsHandler As Forms.SettingsHandler
        Private mTestStep As TestStepBase
        Private mIsNewTestStep As Boolean
        Private mNumberValidator As INumberValidator
        ''' <summary>
        ''' Working copies of the step's custom properties. The step's own list is replaced only in
        ''' SaveData.
        ''' </summary>
        Private mProperties As New List(Of TestStepProperty)

        Public Sub New()
            ' The caption column has a fixed width of 140 pixels, and the editor column takes the
            ' rest.
            tlpFields.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 140))
            tlpFields.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            AddRow("Number", txtNumber)
            AddRow("Name", txtName)
            AddRow("Text", txtText)
            AddRow("Type", txtType)
            AddRow("Stamp", txtPosition)
            AddRow("Readings", uctMultiValue)
            AddRow("Stamp angle", numAngle)
            AddRow("", btnProperties)
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
            ' With RightToLeft flow, Cancel sits at the far right, then Save, then Reset.
            buttons.Controls.AddRange({btnCancel, btnSave, btnReset})
            panMain.Controls.Add(panControls)
            ' Docked controls added later are laid out first, so tlpFields sits above panControls.
            panMain.Controls.Add(tlpFields)
            Controls.Add(panMain)
            ' The same applies here: the buttons take the bottom edge and panMain fills what is
            ' left.
            Controls.Add(buttons)
            AddHandler btnSave.Click, Sub() SaveData()
            AddHandler btnCancel.Click, Sub() RaiseEvent ActionCanceled()
            AddHandler btnReset.Click, Sub() RaiseEvent TestStepReset()
            AddHandler btnProperties.Click, AddressOf EditProperties
            ' Checking the box raises the readings to at least 2 (1 becomes 2, 5 stays 5).
            ' Unchecking it sets the readings back to 1.
            AddHandler uctMultiValue.CheckChanged, Sub() uctMultiValue.Value = If(uctMultiValue.Checked, Math.Max(2, uctMultiValue.Value), 1)
            ' Only digits and control keys get through when typing. Pasted text is not filtered,
            ' so SaveData still parses the number.
            AddHandler txtNumber.KeyPress, Sub(s, e) e.Handled = Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar)
            ' Adding a step control to panControls shows the current step in it and resizes the
            ' layout.
            AddHandler panControls.ControlAdded, AddressOf StepControlAdded
        End Sub

        Private Sub AddRow(Caption As String, Editor As Control)
            ' Each call appends a new auto-sized row to the end of the table.
            Dim row = tlpFields.RowCount
            tlpFields.RowCount += 1
            tlpFields.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            tlpFields.Controls.Add(New Label With {.Text = Caption, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, row)
            ' Buttons keep their own size, while every other editor fills its cell.
            If Not TypeOf Editor Is Button Then Editor.Dock = DockStyle.Fill
            tlpFields.Controls.Add(Editor, 1, row)
        End Sub

        ''' <summary>
        ''' The control for the step kind, once frmEditTestStep has placed it.
        ''' </summary>
        Private ReadOnly Property StepControl As ITestStepControl
            Get
                ' Returns the first ITestStepControl in panControls, or Nothing while none has
                ' been placed.
                Return panControls.Controls.OfType(Of ITestStepControl).FirstOrDefault()
            End Get
        End Property

        Public Sub Init(Settings As EditTestStepSettings, FormSettingsHandler As Forms.SettingsHandler)
            mSettings = Settings
            mFormSettingsHandler = FormSettingsHandler
            ' The number can be edited only when the settings allow it.
            txtNumber.ReadOnly = Not mSettings.NumberFieldActive
            ' Reset is shown when either the refresh button or the delete button is enabled in the
            ' settings.
            btnReset.Visible = mSettings.ShowRefreshButton OrElse mSettings.ShowDeleteButton
        End Sub

        Public Sub DisplayData(CurrentTestStep As TestStepBase, IsNewTestStep As Boolean, NumberValidator As INumberValidator)
            mTestStep = CurrentTestStep
            mIsNewTestStep = IsNewTestStep
            mNumberValidator = NumberValidator
            ' mTestStep must be set before any step control is added, because StepControlAdded
            ' ignores controls added while it is Nothing.
            ShowFields(mTestStep)
            ' frmEditTestStep places no control for a value step: its value is edited here.
            If TypeOf CurrentTestStep Is TestStepValue Then panControls.Controls.Add(New uctTestStepValue(mFormSettingsHandler))
        End Sub

        ''' <summary>
        ''' The step kind control goes back to the initial step; the shared fields go back to the
        ''' step being edited.
        ''' </summary>
        Public Sub ResetData(InitialTestStep As TestStepBase)
            ' The step control is reset from the initial step, but the shared fields are reloaded
            ' from mTestStep. That also discards unsaved property edits.
            If StepControl IsNot Nothing Then StepControl.ResetData(InitialTestStep)
            ShowFields(mTestStep)
        End Sub

        Private Sub ShowFields(TestStep As TestStepBase)
            txtNumber.Text = TestStep.Number.ToString()
            txtName.Text = TestStep.Name
            ' A text step keeps its own text, which this field edits.
            txtText.Text = If(TypeOf TestStep Is TestStepText, CType(TestStep, TestStepText).Text, TestStep.Text)
            txtType.Text = TestStepInfo.GetByType(TestStep.TestStepType).DisplayName
            txtPosition.Text = String.Format("Page {0} ({1:N2}/{2:N2})", TestStep.Page, TestStep.StampPosition.X, TestStep.StampPosition.Y)
            uctMultiValue.Checked = TestStep.MultiValue > 1
            uctMultiValue.Value = TestStep.MultiValue
            ' A stored angle of 400 is shown as 360, and -500 as -360.
            numAngle.Value = Math.Max(numAngle.Minimum, Math.Min(numAngle.Maximum, TestStep.StampAngle))
            ' Copies are taken so that the properties dialog never changes the step before Save.
            mProperties = TestStep.PropertyValues.Select(Function(p) p.Copy()).ToList()
            ' The Properties button is disabled when the step has no custom properties.
            btnProperties.Enabled = mProperties.Count > 0
        End Sub

        Private Sub StepControlAdded(sender As Object, e As ControlEventArgs)
            Dim control = TryCast(e.Control, ITestStepControl)
            ' Controls that are not step controls, and controls added before DisplayData, are
            ' ignored.
            If control Is Nothing OrElse mTestStep Is Nothing Then Return
            control.DisplayData(mTestStep)
            ' The panel takes the height the control asks for.
            panControls.Height = control.AutoScrollHeight
            ' The scroll minimum is the height of the fields at the current width plus the control
            ' panel, so panMain can scroll over both.
            panMain.AutoScrollMinSize = New Size(0, tlpFields.GetPreferredSize(New Size(Width, 0)).Height + panControls.Height)
        End Sub

        Private Sub EditProperties(sender As Object, e As EventArgs)
            ' The dialog edits fresh copies. Cancel discards them, and OK makes them the working
            ' list.
            Dim copies = mProperties.Select(Function(p) p.Copy()).ToList()
            Using form As New frmProperties(mFormSettingsHandler)
                form.Init(copies)
                If form.ShowDialog(Me) = DialogResult.OK Then mProperties = copies
            End Using
        End Sub

        ''' <summary>
        ''' A number already in use is refused, or, when the settings allow it, inserted after the
        ''' user agrees; the caller then makes room for it.
        ''' </summary>
        Private Sub SaveData()
            ' An invalid step control stops the save without a message.
            If StepControl IsNot Nothing AndAlso Not StepControl.ValidatorResult.Valid Then Return
            Dim number As Integer
            ' This fails, for example, on empty text or on digits too large for an Integer.
            If Not Integer.TryParse(txtNumber.Text, number) Then
                MessageBox.Show(My.Resources.Msg_InvalidNumber.Replace("{NUMBER}", txtNumber.Text), My.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            Dim insert = False
            ' The validator is asked only when the number changed. Without a validator, any number
            ' is accepted.
            If number <> mTestStep.Number AndAlso mNumberValidator IsNot Nothing AndAlso Not mNumberValidator.ValidateNumber(number) Then
                If mSettings.DisplayInsertMessage Then
                    If MessageBox.Show(My.Resources.Msg_InsertNumber, My.Resources.Msg_TitleInfo, MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = DialogResult.Yes Then
                        insert = True
                    Else
                        ' If the user declines the insert, the old number is kept and the rest of
                        ' the save still goes ahead.
                        number = mTestStep.Number
                    End If
                Else
                    ' When the settings offer no insert, a number already in use aborts the save.
                    MessageBox.Show(My.Resources.Msg_InvalidNumber.Replace("{NUMBER}", txtNumber.Text), My.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
            End If

            mTestStep.Number = number
            mTestStep.Name = txtName.Text
            If TypeOf mTestStep Is TestStepText Then CType(mTestStep, TestStepText).Text = txtText.Text Else mTestStep.Text = txtText.Text
            mTestStep.MultiValue = uctMultiValue.Value
            ' OverwriteStampAngle is set only when the angle changed, and it is never cleared
            ' here.
            If mTestStep.StampAngle <> numAngle.Value Then mTestStep.OverwriteStampAngle = True
            ' numAngle has no decimal places, so CInt receives a whole number.
            mTestStep.StampAngle = CInt(numAngle.Value)
            mTestStep.PropertyValues.Clear()
            ' Fresh copies are stored so that the step does not share objects with mProperties,
            ' which later dialog edits replace.
            mTestStep.PropertyValues.AddRange(mProperties.Select(Function(p) p.Copy()))
            ' The step control saves last, after the shared fields have been written.
            If StepControl IsNot Nothing Then StepControl.SaveData(mTestStep)
            RaiseEvent TestStepSaved(mTestStep, insert)
        End Sub
    End Class
End Namespace
