' Base for combo box commands. It keeps the Inventor application and the combo box definition. A
' subclass calls CreateComboBoxDefintion once to register the control, and then receives
' selections by overriding OnSelect.
Imports Inventor

Friend MustInherit Class ComboBoxCommand


	Protected mComboBoxDefinition As Inventor.ComboBoxDefinition

	Protected mInventorApplication As Inventor.Application


	Public Sub New(ByVal InventorApplication As Inventor.Application)
		mInventorApplication = InventorApplication

	End Sub

	''' <summary>
	''' Stays Nothing until CreateComboBoxDefintion has run.
	''' </summary>
	Public ReadOnly Property ComboBoxDefinition() As ComboBoxDefinition
		Get
			Return mComboBoxDefinition
		End Get
	End Property

	''' <summary>
	''' Creates the combo box definition on the application and hands its OnSelect on.
	''' </summary>
	Protected Sub CreateComboBoxDefintion(ByVal DisplayName As String, ByVal InternalName As String, ByVal Classification As CommandTypesEnum,
										  ByVal ClientId As String, ByVal DescriptionText As String, ByVal ToolTipText As String,
										  ByVal StandardIcon As Object, ByVal LargeIcon As Object)
		' 150 is passed as the drop-down width argument of AddComboBoxDefinition.
		mComboBoxDefinition = mInventorApplication.CommandManager.ControlDefinitions.AddComboBoxDefinition(DisplayName, InternalName,
			Classification, 150, ClientId, DescriptionText, ToolTipText, StandardIcon, LargeIcon)
		' The lambda drops the context map, so overrides of OnSelect receive no selection details.
		AddHandler mComboBoxDefinition.OnSelect, Sub(Context As NameValueMap) OnSelect()
	End Sub

	''' <summary>
	''' The default does nothing; subclasses override it to react to a selection.
	''' </summary>
	Protected Overridable Sub OnSelect()

	End Sub

End Class
