Imports Inventor

Friend MustInherit Class ComboBoxCommand


	''' <summary>
	''' Set by derived classes; the property returns Nothing until then.
	''' </summary>
	Protected mComboBoxDefinition As Inventor.ComboBoxDefinition

	Protected mInventorApplication As Inventor.Application


	Public Sub New(ByVal InventorApplication As Inventor.Application)
		mInventorApplication = InventorApplication

	End Sub

	Public ReadOnly Property ComboBoxDefinition() As ComboBoxDefinition
		Get
			Return mComboBoxDefinition
		End Get
	End Property

	''' <summary>
	''' Empty by default; derived classes may override it.
	''' </summary>
	Protected Overridable Sub OnSelect()

	End Sub

End Class
