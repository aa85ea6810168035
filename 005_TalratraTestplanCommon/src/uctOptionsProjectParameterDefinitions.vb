' Lets the user edit a project's list of parameter definitions in a list view on an options page.
' Init looks up the project and form settings handlers by name, wraps each definition in a list
' item, and applies the current admin mode. Each button handler keeps the list view and the
' project's definition list in step, then persists the change at once through the project settings
' handler. UpdateRank sets each definition's Rank to its row index. UpdateButtonStatus gates every
' button on admin mode and, except New, on a selection.
Imports System.Linq
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Common.Project

Namespace Talratra.Testplan.Common
Public Class uctOptionsProjectParameterDefinitions
    Implements IOptionsControl

    Private mCommonSettingsHandler As ISettingsHandler
    ''' <summary>
    ''' Owns the ParameterDefinitionList that the list view mirrors, and the Save call that every
    ''' button handler makes after a change.
    ''' </summary>
    Private mProjectSettingsHandler As Common.Project.SettingsHandler
    Private mFormSettingsHandler As Common.Forms.SettingsHandler
    ''' <summary>
    ''' Starts out of admin mode, until ChangeAdminMode turns it on.
    ''' </summary>
    Private IsAdminModeActive As Boolean = False
    Public Event SettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.SettingsChanged

    Public Sub Init(SettingsHandler As ISettingsHandler) Implements IOptionsControl.Init
        mCommonSettingsHandler = SettingsHandler
        ' The handlers must be resolved before the list is filled below, since the items come from
        ' the project handler's list.
        mProjectSettingsHandler = mCommonSettingsHandler.GetCustomSettingsHandlerByName("ProjectSettingsHandler")
        mFormSettingsHandler = mCommonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")

        lvParameters.Items.Clear()
        lvParameters.Items.AddRange(
            mProjectSettingsHandler.ParameterDefinitionList.Select(Function(d) New ProjectParameterDefinitionItem(d)).ToArray)

        ' Re-applies the stored mode so the button states match the freshly loaded list, which
        ' starts with no selection.
        ChangeAdminMode(IsAdminModeActive)
    End Sub

    Public ReadOnly Property DisplayName As String Implements IOptionsControl.DisplayName
        Get
            Return My.Resources.Options_Section_ProjectParameter
        End Get
    End Property

    Public ReadOnly Property RestartRequired As Boolean Implements IOptionsControl.RestartRequired
        Get
            Return False
        End Get
    End Property

    Public Sub Save() Implements IOptionsControl.Save

    End Sub


    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Dim form = New frmProjectParameterDefinition(mFormSettingsHandler)
        Dim result As DialogResult = form.ShowDialog
        If result = DialogResult.OK Then
            ' A fresh definition gets a new id before the dialog's values are written into it. The
            ' id is not taken from the dialog.
            Dim newDef = New ParameterDefinition(Common.IdHelper.NewId)
            form.Save(newDef)
            lvParameters.Items.Add(New ProjectParameterDefinitionItem(newDef))
            mProjectSettingsHandler.ParameterDefinitionList.Add(newDef)
            ' The new row is appended, so its rank is the old item count, e.g. 3 when three
            ' definitions already exist.
            UpdateRank()
            mProjectSettingsHandler.Save()
        End If
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If lvParameters.SelectedItems.Count = 0 Then Exit Sub
        Dim selectedItem = DirectCast(lvParameters.SelectedItems(0), ProjectParameterDefinitionItem)
        Dim form = New frmProjectParameterDefinition(mFormSettingsHandler)
        form.Init(selectedItem.Definition)
        Dim result As DialogResult = form.ShowDialog
        If result = DialogResult.OK Then
            ' Writes the dialog's values into the existing definition object, so the settings list
            ' needs no replacement. RefreshData then updates the row's display.
            form.Save(selectedItem.Definition)
            selectedItem.RefreshData()
            mProjectSettingsHandler.Save()
        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If lvParameters.SelectedItems.Count = 0 Then Exit Sub
        Dim selectedItem = DirectCast(lvParameters.SelectedItems(0), ProjectParameterDefinitionItem)
        Dim result = MessageBox.Show(My.Resources.Msg_Question_DeleteDefinition, My.Resources.Msg_TitleQuestion,
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            lvParameters.Items.Remove(selectedItem)
            mProjectSettingsHandler.ParameterDefinitionList.Remove(selectedItem.Definition)
            ' Closes the gap left by the removed row. With ranks 0,1,2,3, deleting rank 1 leaves
            ' 0,1,2.
            UpdateRank()
            mProjectSettingsHandler.Save()
        End If
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        If lvParameters.SelectedItems.Count = 0 Then Exit Sub
        Dim selectedItem = DirectCast(lvParameters.SelectedItems(0), ProjectParameterDefinitionItem)
        If selectedItem.Index <= 0 Then Exit Sub
        ' Index is read before Remove because the item no longer has a position once removed. An
        ' item at index 2 is reinserted at 1.
        Dim rank = selectedItem.Index
        lvParameters.Items.Remove(selectedItem)
        lvParameters.Items.Insert(rank - 1, selectedItem)
        UpdateRank()
        mProjectSettingsHandler.Save()

    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        If lvParameters.SelectedItems.Count = 0 Then Exit Sub
        Dim selectedItem = DirectCast(lvParameters.SelectedItems(0), ProjectParameterDefinitionItem)
        ' With four rows the last index is 3, so a selection at 3 stays put. The button itself
        ' stays enabled at either end, so these bounds checks do the guarding.
        If selectedItem.Index >= lvParameters.Items.Count - 1 Then Exit Sub
        Dim rank = selectedItem.Index
        lvParameters.Items.Remove(selectedItem)
        lvParameters.Items.Insert(rank + 1, selectedItem)
        UpdateRank()
        mProjectSettingsHandler.Save()
    End Sub

    ''' <summary>
    ''' Only Rank changes on a move. The order of ParameterDefinitionList itself is left as it was,
    ''' so consumers must order by Rank.
    ''' </summary>
    Private Sub UpdateRank()
        Dim l = lvParameters.Items.Cast(Of ProjectParameterDefinitionItem).ToList
        l.ForEach(Sub(i) i.Definition.Rank = i.Index)
    End Sub

    Public Sub ChangeAdminMode(Enabled As Boolean) Implements IOptionsControl.ChangeAdminMode
        IsAdminModeActive = Enabled
        UpdateButtonStatus()
    End Sub

    Public Sub OnDisplayed() Implements IOptionsControl.OnDisplayed

    End Sub

    Private Sub lvParameters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvParameters.SelectedIndexChanged
        UpdateButtonStatus()
    End Sub

    Private Sub UpdateButtonStatus()
        Dim selectedItem As ProjectParameterDefinitionItem = Nothing
        If lvParameters.SelectedItems.Count > 0 Then selectedItem = lvParameters.SelectedItems(0)
        ' Every action needs admin mode. Edit, delete and the move buttons also need a selected
        ' row, and only the first selected row is used.
        btnNew.Enabled = IsAdminModeActive
        btnEdit.Enabled = (IsAdminModeActive AndAlso selectedItem IsNot Nothing)
        btnDelete.Enabled = (IsAdminModeActive AndAlso selectedItem IsNot Nothing)
        btnUp.Enabled = (IsAdminModeActive AndAlso selectedItem IsNot Nothing)
        btnDown.Enabled = (IsAdminModeActive AndAlso selectedItem IsNot Nothing)
    End Sub

    Public ReadOnly Property SaveOnChange As Boolean Implements IOptionsControl.SaveOnChange
        Get
            Return False
        End Get
    End Property

    Public Sub NotifySettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.NotifySettingsChanged
    End Sub

End Class
End Namespace
