''' <summary>
''' Lets the user choose a dimension set and a language through three chained combo boxes: group,
''' then set, then language. Init loads the groups from the settings handler and selects the first
''' one; that selection fills the set list and selects its first entry, which in turn fills the
''' language list. Every change raises SelectionChanged, so the host can check NextEnabled again and
''' then read SelectedDimensionSet and SelectedLanguage. Enter in any combo raises EnterPressed.
''' </summary>
Public Class uctWizardDimensionSet
  Public Event SelectionChanged()
  Public Event EnterPressed()

  Public Sub Init()
    cmbDimensionSetGroup.Items.Clear()
    cmbDimensionSetGroup.Items.AddRange(SettingsHandler.GetHandler.GetDimensionSetGroups.ToArray)
    If cmbDimensionSetGroup.Items.Count > 0 Then
      ' Setting the index fires the group handler, which starts the cascade; with no groups, the
      ' set and language lists stay empty.
      cmbDimensionSetGroup.SelectedIndex = 0
    End If
    cmbDimensionSetGroup.Focus()
  End Sub

  Public ReadOnly Property NextEnabled() As Boolean
    Get
      ' Next needs a language, a set, and at least one dimension in that set, so an empty set
      ' cannot be taken into the dimension step.
      Return (Not cmbLanguage.SelectedItem Is Nothing AndAlso Not cmbDimensionSet.SelectedItem Is Nothing AndAlso DirectCast(cmbDimensionSet.SelectedItem, DimensionSetInfo).Dimensions.Count > 0)
    End Get
  End Property

  Public ReadOnly Property SelectedDimensionSet() As DimensionSetInfo
    Get
      Return DirectCast(cmbDimensionSet.SelectedItem, DimensionSetInfo)
    End Get
  End Property

  Public ReadOnly Property SelectedLanguage() As WizardLanguageInfo
    Get
      Return DirectCast(cmbLanguage.SelectedItem, WizardLanguageInfo)
    End Get
  End Property

  Private Sub cmbDimensionSetGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDimensionSetGroup.SelectedIndexChanged
    ' The set list is rebuilt from scratch, so sets from the previously chosen group do not carry
    ' over.
    cmbDimensionSet.Items.Clear()
    If Not cmbDimensionSetGroup.SelectedItem Is Nothing Then
      Dim fsg = DirectCast(cmbDimensionSetGroup.SelectedItem, DimensionSetGroupInfo)
      cmbDimensionSet.Items.AddRange(fsg.DimensionSets.ToArray)
      If cmbDimensionSet.Items.Count > 0 Then
        cmbDimensionSet.SelectedIndex = 0
      End If
    End If
    ' Raised even when no group is selected, so the host also learns that the lists were emptied.
    RaiseEvent SelectionChanged()
  End Sub

  Private Sub cmbDimensionSet_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbDimensionSet.KeyDown
    ' Tab moves focus between the set and group combos.
    If e.KeyCode = Keys.Tab Then
      cmbDimensionSetGroup.Focus()
    Else
      If e.KeyCode = Keys.Enter Then
        RaiseEvent EnterPressed()
      End If
    End If
  End Sub

  Private Sub cmbDimensionSetGroup_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbDimensionSetGroup.KeyDown
    If e.KeyCode = Keys.Tab Then
      cmbDimensionSet.Focus()
    Else
      If e.KeyCode = Keys.Enter Then
        RaiseEvent EnterPressed()
      End If
    End If
  End Sub

  Private Sub cmbDimensionSet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDimensionSet.SelectedIndexChanged
    ' Languages belong to the chosen set, so the list is rebuilt on every set change.
    cmbLanguage.Items.Clear()
    If Not cmbDimensionSet.SelectedItem Is Nothing Then
      Dim fst = DirectCast(cmbDimensionSet.SelectedItem, DimensionSetInfo)
      cmbLanguage.Items.AddRange(fst.Languages.ToArray)
      If cmbLanguage.Items.Count > 0 Then
        cmbLanguage.SelectedIndex = 0
      End If
    End If
    RaiseEvent SelectionChanged()
  End Sub

  Private Sub cmbLanguage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLanguage.SelectedIndexChanged
    ' No list depends on the language, so the handler only notifies the host.
    RaiseEvent SelectionChanged()
  End Sub

  Private Sub cmbLanguage_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbLanguage.KeyDown
    If e.KeyCode = Keys.Tab Then
      cmbLanguage.Focus()
    Else
      If e.KeyCode = Keys.Enter Then
        RaiseEvent EnterPressed()
      End If
    End If
  End Sub

End Class
