' Shows the property definitions held by a properties settings handler in a list view. While admin
' mode is on, it lets the user add, edit, delete and reorder them, and it saves the handler after
' each change. Init must run first: it takes both custom handlers from the common handler by name,
' fills the list with one PropertyItem per definition and sets the buttons. Each list item wraps
' the same definition object that is stored in the handler's list, so a dialog writing into it
' changes stored data, and RefreshData only updates the display. ChangeAdminMode and selection
' changes both lead to UpdateButtonStatus.
Option Strict On
Option Explicit On
Option Infer Off

Imports Talratra.Testplan.Common
Namespace Talratra.Testplan.Common
Public Class uctOptionsProperties

    Implements IOptionsControl

#Region "Private members"

    Private mCommonSettingsHandler As ISettingsHandler
    ''' <summary>
    ''' Set in Init. Its PropertyDefinitions list is the data that every button handler edits and
    ''' then saves.
    ''' </summary>
    Private mPropertySettingsHandler As Properties.SettingsHandler
    ''' <summary>
    ''' Passed to each frmProperty dialog this control opens.
    ''' </summary>
    Private mFormSettingsHandler As Forms.SettingsHandler

    ''' <summary>
    ''' Admin mode starts off; ChangeAdminMode sets it to the value it is passed.
    ''' </summary>
    Private IsAdminModeActive As Boolean = False

#End Region 'Private members

#Region "Public events"

    ''' <summary>
    ''' Raised only from Save, only in admin mode, and with TestStepProperties as the source.
    ''' </summary>
    Public Event SettingsChanged(ByVal source As EnumOptionChangedSource) Implements IOptionsControl.SettingsChanged

#End Region 'Public events

#Region "Public methods"

    Public Sub Init(ByVal SettingsHandler As ISettingsHandler) Implements IOptionsControl.Init
        mCommonSettingsHandler = SettingsHandler
        ' DirectCast throws InvalidCastException if the handler found under this name is of
        ' another type.
        mPropertySettingsHandler = DirectCast(mCommonSettingsHandler.GetCustomSettingsHandlerByName("PropertiesSettingsHandler"), Properties.SettingsHandler)
        mFormSettingsHandler = DirectCast(mCommonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler"), Forms.SettingsHandler)

        ' The lambda calls Items.Add only for its side effect, and ForEach ignores its result.
        ' List view order follows the definitions list order, not Rank.
        mPropertySettingsHandler.PropertyDefinitions.ForEach(Function(p) lvProperties.Items.Add(New Properties.PropertyItem(p)))

        UpdateButtonStatus()
    End Sub

    Public ReadOnly Property DisplayName() As String Implements IOptionsControl.DisplayName
        Get
            Return My.Resources.Options_Section_Properties
        End Get
    End Property

    Public ReadOnly Property RestartRequired() As Boolean Implements IOptionsControl.RestartRequired
        Get
            Return False
        End Get
    End Property

    Public Sub ChangeAdminMode(ByVal Enabled As Boolean) Implements IOptionsControl.ChangeAdminMode
        IsAdminModeActive = Enabled
        UpdateButtonStatus()
    End Sub

    Public Sub Save() Implements IOptionsControl.Save
        ' Outside admin mode every editing button stays disabled, so there is nothing to report
        ' and both steps are skipped.
        If (IsAdminModeActive) Then
            Export.ExportTypeInfo.ResetTypeList()  ' Komischer Code aber funktionsrelevant
            RaiseEvent SettingsChanged(EnumOptionChangedSource.TestStepProperties)
        End If
    End Sub

#End Region 'Public methods

#Region "Private methods"

    Private Sub UpdateButtonStatus()
        btnNewProperty.Enabled = IsAdminModeActive
        ' Edit, delete and both move buttons need exactly one selected item. With none or several
        ' selected, they stay off even in admin mode.
        btnEditProperty.Enabled = IsAdminModeActive AndAlso (lvProperties.SelectedItems.Count = 1)
        btnDeleteProperty.Enabled = IsAdminModeActive AndAlso (lvProperties.SelectedItems.Count = 1)
        btnDownProperty.Enabled = IsAdminModeActive AndAlso (lvProperties.SelectedItems.Count = 1)
        btnUpProperty.Enabled = IsAdminModeActive AndAlso (lvProperties.SelectedItems.Count = 1)
    End Sub

    Private Sub btnNewProperty_Click(sender As Object, e As EventArgs) Handles btnNewProperty.Click
        Dim frmProperty As New frmProperty(mFormSettingsHandler)
        If (frmProperty.ShowDialog() = DialogResult.OK) Then
            ' Max throws on an empty sequence, so an empty list starts at rank 0. Otherwise, ranks
            ' 0, 1 and 4 give a new rank of 5.
            Dim newRank As Integer = 0
            If (mPropertySettingsHandler.PropertyDefinitions.Count > 0) Then
                ' Den höchsten Rank suchen und um 1 erhöhen
                newRank = mPropertySettingsHandler.PropertyDefinitions.Max(Function(p) p.Rank) + 1
            End If

            ' A new Guid identifies the definition. The dialog's Save then fills in the remaining
            ' values on this same object.
            Dim propertyDefinition As New Properties.PropertyDefinition() With {.Id = Guid.NewGuid(), .Rank = newRank}

            frmProperty.Save(propertyDefinition)
            mPropertySettingsHandler.PropertyDefinitions.Add(propertyDefinition)

            Dim wrapper As New Properties.PropertyItem(propertyDefinition)
            lvProperties.Items.Add(wrapper)
            ' Selecting the new item makes it the target of the edit, delete and move buttons.
            wrapper.Selected = True
            mPropertySettingsHandler.Save()
        End If
        ' Needed because a form shown with ShowDialog is not disposed when it closes.
        frmProperty.Dispose()
        UpdateButtonStatus()
    End Sub

    Private Sub lvProperties_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvProperties.SelectedIndexChanged
        UpdateButtonStatus()
    End Sub

    Private Sub btnEditProperty_Click(sender As Object, e As EventArgs) Handles btnEditProperty.Click
        ' The buttons are only enabled with one selected item, but the handler checks again and
        ' then acts on the first selection.
        If (lvProperties.SelectedItems.Count <> 0) Then
            Dim wrapper As Properties.PropertyItem = DirectCast(lvProperties.SelectedItems(0), Properties.PropertyItem)
            Dim propertyDefinition As Properties.PropertyDefinition = wrapper.Definition
            Dim frmProperty As New frmProperty(mFormSettingsHandler)
            ' Loads the existing values into the dialog. On OK, Save writes them back into the
            ' stored object, so the item only needs a display refresh.
            frmProperty.Init(propertyDefinition)
            If (frmProperty.ShowDialog() = DialogResult.OK) Then
                frmProperty.Save(propertyDefinition)
                wrapper.RefreshData()
                mPropertySettingsHandler.Save()
            End If
            frmProperty.Dispose()
        End If
    End Sub

    Private Sub btnDeleteProperty_Click(sender As Object, e As EventArgs) Handles btnDeleteProperty.Click
        If (lvProperties.SelectedItems.Count <> 0) Then
            Dim wrapper As Properties.PropertyItem = DirectCast(lvProperties.SelectedItems(0), Properties.PropertyItem)
            Dim propertyDefinition As Properties.PropertyDefinition = wrapper.Definition
            If (MessageBox.Show(My.Resources.Msg_DeleteProperty, My.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                ' Removes both the view item and the stored definition before the ranks are
                ' renumbered.
                lvProperties.Items.Remove(wrapper)
                mPropertySettingsHandler.PropertyDefinitions.Remove(propertyDefinition)
                RepairPropertyRank()
                mPropertySettingsHandler.Save()
            End If
            UpdateButtonStatus()
        End If
    End Sub

    Private Sub RepairPropertyRank()
        If (mPropertySettingsHandler.PropertyDefinitions.Count > 0) Then
            ' Sets each rank to its zero-based position in the definitions list, which closes the
            ' gap a delete leaves. For example, after deleting the second of four definitions, the
            ' remaining three get ranks 0, 1 and 2.
            mPropertySettingsHandler.PropertyDefinitions.ForEach(Sub(p) p.Rank = mPropertySettingsHandler.PropertyDefinitions.IndexOf(p))
        End If
        ' Every item is refreshed, because any of them may now show a new rank.
        For Each item As Properties.PropertyItem In lvProperties.Items
            item.RefreshData()
        Next
    End Sub

    Private Sub btnUpProperty_Click(sender As Object, e As EventArgs) Handles btnUpProperty.Click
        If (lvProperties.SelectedItems.Count <> 0) Then
            Dim wrapper As Properties.PropertyItem = DirectCast(lvProperties.SelectedItems(0), Properties.PropertyItem)
            Dim index As Integer = lvProperties.Items.IndexOf(wrapper)
            ' The first item cannot move up.
            If (index <> 0) Then
                ' Die Property-Definitionen der beiden Items vertauschen, d.h. die Reihenfolge in der ListView wird geändert
                Dim wrapperPrevious As Properties.PropertyItem = DirectCast(lvProperties.Items(index - 1), Properties.PropertyItem)
                ' Only the two ranks are swapped, and the definitions list keeps its order. For
                ' example, moving up the item at index 2 with rank 2 gives it rank 1 and gives the
                ' item above it rank 2.
                Dim rankTemp As Integer = wrapper.Definition.Rank
                wrapper.Definition.Rank = wrapperPrevious.Definition.Rank
                wrapperPrevious.Definition.Rank = rankTemp
                ' Remove then Insert moves the item up one place in the view. Selecting it again
                ' keeps it the target of further clicks.
                lvProperties.Items.Remove(wrapper)
                lvProperties.Items.Insert(index - 1, wrapper)
                wrapper.Selected = True
                wrapper.RefreshData()
                wrapperPrevious.RefreshData()
                mPropertySettingsHandler.Save()

            End If
        End If
    End Sub

    Private Sub btnDownProperty_Click(sender As Object, e As EventArgs) Handles btnDownProperty.Click
        If (lvProperties.SelectedItems.Count <> 0) Then
            Dim wrapper As Properties.PropertyItem = DirectCast(lvProperties.SelectedItems(0), Properties.PropertyItem)
            Dim index As Integer = lvProperties.Items.IndexOf(wrapper)
            ' The last item cannot move down.
            If (index <> lvProperties.Items.Count - 1) Then
                ' Die Property-Definitionen der beiden Items vertauschen, d.h. die Reihenfolge in der ListView wird geändert
                Dim wrapperNext As Properties.PropertyItem = DirectCast(lvProperties.Items(index + 1), Properties.PropertyItem)
                ' Mirrors the move up: only the ranks of this item and the next one are exchanged
                ' before the view item moves.
                Dim rankTemp As Integer = wrapper.Definition.Rank
                wrapper.Definition.Rank = wrapperNext.Definition.Rank
                wrapperNext.Definition.Rank = rankTemp
                lvProperties.Items.Remove(wrapper)
                lvProperties.Items.Insert(index + 1, wrapper)
                wrapper.Selected = True
                wrapper.RefreshData()
                wrapperNext.RefreshData()
                mPropertySettingsHandler.Save()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True, in line with the handlers above, which save the settings handler after each
    ''' change.
    ''' </summary>
    Public ReadOnly Property SaveOnChange As Boolean Implements IOptionsControl.SaveOnChange
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Changes reported by other sections are ignored here.
    ''' </summary>
    Public Sub NotifySettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.NotifySettingsChanged
    End Sub

    Public Sub OnDisplayed() Implements IOptionsControl.OnDisplayed
    End Sub

#End Region 'Private methods

End Class
End Namespace
