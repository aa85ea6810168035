' A dialog for editing one table column definition: its name, two value lines, width and
' alignment. Init copies a column into the controls, and Save writes the controls back into a
' column. In test-step mode the value text boxes are read-only and show converted display strings.
' The stored native strings change only through the frmTableValue child dialogs. Window size and
' position are restored on construction and saved on every move or resize after Load.
Namespace Talratra.Testplan.Common
Public Class frmTableColumn

    ''' <summary>
    ''' Stays True while the constructor restores the window, so the resize and move handlers do not
    ''' save settings that are still being applied.
    ''' </summary>
    Private IsLoading As Boolean = True

    Private mFormSettingsHandler As Forms.SettingsHandler
    Private mTableSettingsHandler As Tables.SettingsHandler

    Private Const FORM_NAME = "Testplan.TableColumn"

    ''' <summary>
    ''' Kept apart from the text boxes because in test-step mode those show display strings, not the
    ''' values Save must store; they remain empty until Init or a value dialog sets them.
    ''' </summary>
    Private mCurrentNativeValue1 As String = ""
    Private mCurrentNativeValue2 As String = ""

    Public Sub New(FormSettingsHandler As Forms.SettingsHandler, TableSettingsHandler As Tables.SettingsHandler)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = My.Resources.logo
        ' Add any initialization after the InitializeComponent() call.

        mFormSettingsHandler = FormSettingsHandler
        mTableSettingsHandler = TableSettingsHandler

        ' In test-step mode the text boxes are locked and the buttons enabled, so values can be
        ' changed only through frmTableValue.
        btnValue1.Enabled = mTableSettingsHandler.TestStepMode
        btnValue2.Enabled = mTableSettingsHandler.TestStepMode

        txtValue1.ReadOnly = mTableSettingsHandler.TestStepMode
        txtValue2.ReadOnly = mTableSettingsHandler.TestStepMode


        ' Without a second value line, its controls are hidden, rows 9 and 10 collapse to auto
        ' size, and the minimum height drops by 48 scaled pixels, e.g. 72 at a scale factor of
        ' 1.5.
        If Not mTableSettingsHandler.SupportValueLine2 Then
            lblValue2.Visible = False
            txtValue2.Visible = False
            btnValue2.Visible = False

            tlpMain.RowStyles(9).SizeType = SizeType.AutoSize
            tlpMain.RowStyles(10).SizeType = SizeType.AutoSize


            Me.MinimumSize = New Size(Me.MinimumSize.Width, CInt(Me.MinimumSize.Height - 48.0 * ResolutionHelper.ScaleFactor))
        End If
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

        cmbAlignment.Items.AddRange(ColumnAlignmentInfo.GetList.ToArray)
        ' The first alignment is preselected as the default until Init chooses the column's own.
        cmbAlignment.SelectedIndex = 0

    End Sub

    Public Sub Init(Column As Tables.ColumnDefinitionInfo)

        txtName.Text = Column.Name
        txtValue1.Text = Column.ValueLine1
        txtValue2.Text = Column.ValueLine2

        mCurrentNativeValue1 = Column.ValueLine1
        mCurrentNativeValue2 = Column.ValueLine2

        If mTableSettingsHandler.TestStepMode Then
            txtValue1.Text = ValueHelper.ConvertToDisplayString(mCurrentNativeValue1)
            txtValue2.Text = ValueHelper.ConvertToDisplayString(mCurrentNativeValue2)
        End If

        ' Clamps the width into the control's range, because setting Value outside Minimum–Maximum
        ' throws; e.g. with a maximum of 500, a width of 800 becomes 500.
        numWidth.Value = Math.Min(Math.Max(CDbl(numWidth.Minimum), Column.Width), CDbl(numWidth.Maximum))
        cmbAlignment.SelectedItem = ColumnAlignmentInfo.GetByType(Column.Alignment)

    End Sub

    Public Sub Save(Column As Tables.ColumnDefinitionInfo)
        Column.Name = txtName.Text

        ' In test-step mode the text boxes hold converted display text, so the native copies are
        ' written instead.
        If mTableSettingsHandler.TestStepMode Then
            Column.ValueLine1 = mCurrentNativeValue1
            Column.ValueLine2 = mCurrentNativeValue2
        Else
            Column.ValueLine1 = txtValue1.Text
            Column.ValueLine2 = txtValue2.Text
        End If

        Column.Width = CDbl(numWidth.Value)
        Column.Alignment = DirectCast(cmbAlignment.SelectedItem, ColumnAlignmentInfo).AlignmentType
    End Sub


    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmTableColumn_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Load follows the restore done in the constructor, so from now on moves and resizes are
        ' persisted.
        IsLoading = False
    End Sub

    Private Sub frmTableColumn_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    Private Sub frmTableColumn_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits the native value in a child dialog that shares both handlers; only OK replaces the
    ''' stored value and refreshes its display text.
    ''' </summary>
    Private Sub btnValue1_Click(sender As Object, e As EventArgs) Handles btnValue1.Click
        Dim Form = New frmTableValue(mFormSettingsHandler, mTableSettingsHandler)
        Form.Init(mCurrentNativeValue1)
        If Form.ShowDialog = DialogResult.OK Then
            mCurrentNativeValue1 = Form.ValueString
            txtValue1.Text = ValueHelper.ConvertToDisplayString(mCurrentNativeValue1)
        End If
    End Sub

    Private Sub btnValue2_Click(sender As Object, e As EventArgs) Handles btnValue2.Click
        Dim Form = New frmTableValue(mFormSettingsHandler, mTableSettingsHandler)
        Form.Init(mCurrentNativeValue2)
        If Form.ShowDialog = DialogResult.OK Then
            mCurrentNativeValue2 = Form.ValueString
            txtValue2.Text = ValueHelper.ConvertToDisplayString(mCurrentNativeValue2)
        End If
    End Sub
End Class
End Namespace
