' A dialog for editing a parameter definition. Init copies the definition into the controls. OK
' checks the default value against the chosen type and closes with DialogResult.OK, and the caller
' then calls Save to write the controls back. The window's position and size are restored when it
' is built. They are saved on every move or resize, but only after Load.
Namespace Talratra.Testplan.Common.Project
Public Class frmProjectParameterDefinition

#Region "Members"
	''' <summary>
	''' Stays True until Load, so moves and resizes caused by restoring settings during construction
	''' are not saved back.
	''' </summary>
	Private IsLoading As Boolean = True
	Dim mFormSettingsHandler As Common.Forms.SettingsHandler
	''' <summary>
	''' Key under which this dialog's window settings are stored and restored.
	''' </summary>
	Private Const FORM_NAME As String = "Testplan.ProjectParameterDefinition"
#End Region

#Region "Constructor"
	Public Sub New(ByVal FormSettingsHandler As Forms.SettingsHandler)

		' Dieser Aufruf ist für den Designer erforderlich.
		InitializeComponent()

		Me.Icon = My.Resources.Resources.logo

		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
		mFormSettingsHandler = FormSettingsHandler
		' The settings handler is optional. With Nothing, the window layout is neither restored
		' nor saved.
		If mFormSettingsHandler IsNot Nothing Then
			mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
		End If

		cmbParameterType.Items.AddRange(ParameterTypeInfo.GetList().ToArray)
		' The first entries are preselected so both combo boxes have a SelectedItem before Init or
		' Save.
		cmbParameterType.SelectedIndex = 0

		cmbSourceType.Items.AddRange(SourceType.GetList().ToArray)
		cmbSourceType.SelectedIndex = 0

	End Sub
#End Region

#Region "Public Methods"

	Public Sub Init(ByVal CurrentParameterDefinition As ParameterDefinition)
		txtDisplayName.Text = CurrentParameterDefinition.DisplayName
		txtDefaultValue.Text = CurrentParameterDefinition.DefaultValue
		txtSourceKey.Text = CurrentParameterDefinition.SourceKey
		cmbParameterType.SelectedItem = ParameterTypeInfo.GetByType(CurrentParameterDefinition.ParameterType)
		cmbSourceType.SelectedItem = CurrentParameterDefinition.SourceType
	End Sub

	''' <summary>
	''' Copies the controls into the definition without validating anything. Validation happens only
	''' in btnOK_Click.
	''' </summary>
	Public Sub Save(ByVal CurrentParameterDefinition As ParameterDefinition)
		CurrentParameterDefinition.DisplayName = txtDisplayName.Text
		CurrentParameterDefinition.DefaultValue = txtDefaultValue.Text
        CurrentParameterDefinition.SourceKey = txtSourceKey.Text
        CurrentParameterDefinition.ParameterType = CType(cmbParameterType.SelectedItem, ParameterTypeInfo).ParameterType
        CurrentParameterDefinition.SourceType = CType(cmbSourceType.SelectedItem, SourceType)
    End Sub

#End Region

#Region "Private Methods"

	Private Sub UpdateButtonStatus()
		' Any non-empty display name, even spaces only, enables OK.
		btnOK.Enabled = txtDisplayName.Text.Length > 0
	End Sub

    Private Function ValidateDefaultValue() As Boolean
        Dim IsValid As Boolean = True
        ' A blank or whitespace-only default value is accepted for every type.
        If Trim(txtDefaultValue.Text) <> "" Then
            Select Case (CType(cmbParameterType.SelectedItem, ParameterTypeInfo).ParameterType)
                ' Text accepts anything. Date and other types are not checked.
                Case (EnumParameterType.Text)
                Case (EnumParameterType.Bool)
                    Dim res As Boolean
                    ' Only "True" or "False" in any letter case pass. Values such as "1" or "yes"
                    ' are rejected.
                    IsValid = Boolean.TryParse(txtDefaultValue.Text, res)
                Case (EnumParameterType.Integer),
                     (EnumParameterType.Double)
                    ' Integer and Double share the IsNumeric check, so a value like "2.5" also
                    ' passes for Integer.
                    IsValid = IsNumeric(txtDefaultValue.Text)
            End Select
        End If

        If Not IsValid Then
            MessageBox.Show(My.Resources.Msg_Error_InvalidDefaultValue, My.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return IsValid
    End Function
#End Region

#Region "Event Listeners"

	Private Sub txtDisplayName_TextChanged(sender As Object, e As EventArgs) Handles txtDisplayName.TextChanged
		UpdateButtonStatus()
	End Sub

	Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' An invalid default leaves the dialog open so the user can correct it.
        If Not ValidateDefaultValue() Then Return
        DialogResult = DialogResult.OK
		Me.Close()
	End Sub

	Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
		DialogResult = DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub cmbSourceType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSourceType.SelectedIndexChanged
		If cmbSourceType.SelectedItem Is Nothing Then Return

		' Only a source type whose Key is -1 lets the user type a source key. Any other type
		' clears the field, so Save stores an empty key.
		If CType(cmbSourceType.SelectedItem, SourceType).Key = -1 Then
			txtSourceKey.Enabled = True
		Else
			txtSourceKey.Enabled = False
			txtSourceKey.Text = ""
		End If
	End Sub

	Private Sub frmProjectParameterDefinition_Load(sender As Object, e As EventArgs) Handles Me.Load
		' From here on, moves and resizes are saved.
		IsLoading = False
	End Sub

	Private Sub frmProjectParameterDefinition_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
		If IsLoading Then Return
		If mFormSettingsHandler IsNot Nothing Then
			mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
		End If
	End Sub

	Private Sub frmProjectParameterDefinition_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
		If IsLoading Then Return
		If mFormSettingsHandler IsNot Nothing Then
			mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
		End If
	End Sub
#End Region


End Class
End Namespace
