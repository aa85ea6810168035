' Edits a ConditionInfo through a modal dialog. Init copies its Type, Value and Negate into the
' controls. OK closes with a DialogResult of OK only if ValidateData passes. The caller then calls
' Save to write the control values back into a ConditionInfo. The type list is loaded once in the
' constructor, and window placement is restored and saved as in the other settings-aware forms.
Imports Talratra.Testplan.Common.Forms

Public Class frmPatternCondition

    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Common.Forms.SettingsHandler
    Private Const FORM_NAME As String = "Inventor.PatternCondition"

    Public Sub New()
        InitializeComponent()
        Me.Icon = My.Resources.logo
        mFormSettingsHandler = SettingsHandler.GetHandler().GetCustomSettingsHandlerByName("FormSettingsHandler")
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

        cmbConditionType.Items.AddRange(ConditionTypeInfo.GetList().ToArray())
        ' Selects the first listed type by default; an empty list would make this assignment
        ' throw.
        cmbConditionType.SelectedIndex = 0
    End Sub

    Public Sub Init(Condition As ConditionInfo)
        ' The combo box matches the value against its Items, so Condition.Type must equal one of
        ' the listed objects; otherwise the current selection is kept.
        cmbConditionType.SelectedItem = Condition.Type
        txtValue.Text = Condition.Value
        chkNegate.Checked = Condition.Negate
    End Sub

    Public Sub Save(Condition As ConditionInfo)
        ' Assumes a type is selected; the combo box only ever holds ConditionTypeInfo objects from
        ' GetList.
        Condition.Type = DirectCast(cmbConditionType.SelectedItem, ConditionTypeInfo)
        Condition.Value = txtValue.Text
        Condition.Negate = chkNegate.Checked
    End Sub

    Private Function ValidateData() As Boolean
        Dim condType As ConditionTypeInfo = DirectCast(cmbConditionType.SelectedItem, ConditionTypeInfo)
        ' The value must be non-empty, and numeric when the type is Numeric: "12.5" with Numeric
        ' passes, "abc" with Numeric fails, and "abc" with Text passes.
        Return (Not txtValue.Text = "") AndAlso ((IsNumeric(txtValue.Text) And condType.ValueType = EnumValueType.Numeric) OrElse condType.ValueType = EnumValueType.Text)
    End Function


    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' On failed validation the dialog simply stays open with no message.
        If ValidateData() Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmPatternCondition_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    Private Sub frmPatternCondition_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        If (Not IsLoading) AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmPatternCondition_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged
        If (Not IsLoading) AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
End Class
