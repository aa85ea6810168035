' Provides an options page for two things: the ordered list of export columns, and, for each test
' step type, which column each exported value is written to. Init gets the export and form
' settings handlers from the common handler, fills the column list box and the step type combo,
' and selecting a type rebuilds the mapping list. UpdateButtonStatus gates every editing button on
' IsAdminModeActive, and Save writes only in admin mode, so nothing can be edited or saved outside
' admin mode. Column order is kept in the list box until Save renumbers it, while mapping edits go
' straight into the MappingInfo objects the rows wrap.
Imports Talratra.Testplan.Common.Export

Namespace Talratra.Testplan.Common
Public Class uctOptionsExportMapping
    Implements IOptionsControl

    ''' <summary>
    ''' Kept so NotifySettingsChanged can rerun Init with the same handler.
    ''' </summary>
    Private mCommonSettingsHandler As ISettingsHandler
    ''' <summary>
    ''' Holds the columns and mappings and is the target of Save; it is fetched in Init, so the
    ''' other members need Init to have run first.
    ''' </summary>
    Private mExportSettingsHandler As Export.SettingsHandler
    ''' <summary>
    ''' Only passed on to the column and mapping dialogs.
    ''' </summary>
    Private mFormSettingsHandler As Forms.SettingsHandler
    ''' <summary>
    ''' Starts false; ChangeAdminMode turns it on or off.
    ''' </summary>
    Private IsAdminModeActive As Boolean = False

    Public Sub Init(SettingsHandler As ISettingsHandler) Implements IOptionsControl.Init
        mCommonSettingsHandler = SettingsHandler
        mExportSettingsHandler = mCommonSettingsHandler.GetCustomSettingsHandlerByName("ExportSettingsHandler")
        mFormSettingsHandler = mCommonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")

        lbColumns.Items.Clear()
        ' The list box holds the handler's ColumnInfo references, so mappings that point at a
        ' column and the list entry are the same object, which the Is test in
        ' btnDeleteColumn_Click relies on.
        lbColumns.Items.AddRange(mExportSettingsHandler.Columns.ToArray)

        cmbTestStepTypes.Items.Clear()
        cmbTestStepTypes.Items.AddRange(ExportTypeInfo.TypeList.ToArray)
        ' After Clear the index is -1, so setting 0 raises SelectedIndexChanged and fills
        ' lvMapping; TypeList must hold at least one entry.
        cmbTestStepTypes.SelectedIndex = 0

        ' Reapplies the current flag so the buttons match the freshly filled, unselected lists.
        ChangeAdminMode(IsAdminModeActive)
    End Sub

    Public Sub Save() Implements IOptionsControl.Save
        If IsAdminModeActive Then
            ' The handler's list is rebuilt in list box order with Position set to the index, so
            ' positions run 0 to n-1 without gaps, and deleted columns drop out. For example,
            ' moving the third column up gives it Position 1.
            mExportSettingsHandler.Columns.Clear()

            Dim ColInfo As ColumnInfo

            For index = 0 To lbColumns.Items.Count - 1
                ColInfo = lbColumns.Items.Item(index)
                ColInfo.Position = index
                mExportSettingsHandler.Columns.Add(ColInfo)
            Next

            mExportSettingsHandler.Save()
        End If
    End Sub

    Public ReadOnly Property DisplayName() As String Implements IOptionsControl.DisplayName
        Get
            Return My.Resources.Options_Section_ExportMapping
        End Get
    End Property

    Public ReadOnly Property RestartRequired() As Boolean Implements IOptionsControl.RestartRequired
        Get
            Return False
        End Get
    End Property

    Public Sub OnDisplayed() Implements IOptionsControl.OnDisplayed

    End Sub

    Private Sub btnNewColumn_Click(sender As Object, e As EventArgs) Handles btnNewColumn.Click
        Dim frmCol As New frmColumn(mFormSettingsHandler)
        If frmCol.ShowDialog = DialogResult.OK Then
            Dim newColInfo As New ColumnInfo
            newColInfo.Name = frmCol.ColumnName
            ' Appends the column at the end, so with 3 columns it gets Position 3; Save renumbers
            ' it anyway.
            newColInfo.Position = lbColumns.Items.Count
            lbColumns.Items.Add(newColInfo)
            lbColumns.SelectedItem = newColInfo
        End If
    End Sub

    Private Sub btnEditColumn_Click(sender As Object, e As EventArgs) Handles btnEditColumn.Click
        If lbColumns.SelectedItem IsNot Nothing Then
            Dim selectedColInfo = DirectCast(lbColumns.SelectedItem, ColumnInfo)
            Dim selectedIdx = lbColumns.SelectedIndex()

            Dim frmCol As New frmColumn(mFormSettingsHandler)
            frmCol.Init(selectedColInfo.Name)

            If frmCol.ShowDialog = DialogResult.OK Then
                selectedColInfo.Name = frmCol.ColumnName
                ' Removing and reinserting at the same index makes the list box show the new name
                ' and keeps the column's place.
                lbColumns.Items.Remove(selectedColInfo)
                lbColumns.Items.Insert(selectedIdx, selectedColInfo)
                lbColumns.SelectedItem = selectedColInfo
            End If
        End If
    End Sub

    Private Sub btnDeleteColumn_Click(sender As Object, e As EventArgs) Handles btnDeleteColumn.Click
        If lbColumns.SelectedItem IsNot Nothing Then
            Dim selectedColInfo = DirectCast(lbColumns.SelectedItem, ColumnInfo)

            ' The resource text marks line breaks with "{\n}", which are replaced here.
            If MessageBox.Show(My.Resources.Msg_DeleteExportColumn.Replace("{\n}", Environment.NewLine),
                               My.Resources.Msg_TitleQuestion,
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) = DialogResult.Yes Then
                lbColumns.Items.Remove(selectedColInfo)
                ' The mappings of every step type let go of the column.
                For Each mapping In mExportSettingsHandler.Mappings
                    If mapping.Column Is selectedColInfo Then mapping.Column = Nothing
                Next
                ' Only rows of the currently shown step type are redrawn; the other types'
                ' mappings were changed in the loop above.
                For Each item As MappingItem In lvMapping.Items
                    item.RefreshData()
                Next
            End If
        End If
    End Sub

    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click
        If lbColumns.SelectedItem IsNot Nothing Then
            Dim selectedIdx = lbColumns.SelectedIndex()
            ' The first entry cannot move up. An entry at index 2 is removed and reinserted at 1,
            ' then reselected, which raises SelectedIndexChanged and refreshes the buttons.
            If selectedIdx > 0 Then
                Dim selectedColInfo = DirectCast(lbColumns.SelectedItem, ColumnInfo)

                lbColumns.Items.Remove(selectedColInfo)
                lbColumns.Items.Insert(selectedIdx - 1, selectedColInfo)
                lbColumns.SelectedItem = selectedColInfo
            End If
        End If
    End Sub

    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click
        If lbColumns.SelectedItem IsNot Nothing Then
            Dim selectedIdx = lbColumns.SelectedIndex()
            ' The last entry cannot move down; otherwise it goes one place lower, the same way as
            ' in btnMoveUp_Click.
            If selectedIdx < lbColumns.Items.Count - 1 Then
                Dim selectedColInfo = DirectCast(lbColumns.SelectedItem, ColumnInfo)

                lbColumns.Items.Remove(selectedColInfo)
                lbColumns.Items.Insert(selectedIdx + 1, selectedColInfo)
                lbColumns.SelectedItem = selectedColInfo
            End If
        End If
    End Sub

    Private Sub lbColumns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbColumns.SelectedIndexChanged
        UpdateButtonStatus()
    End Sub

    Private Sub UpdateButtonStatus()
        Dim hasItemSelected As Boolean = lbColumns.SelectedItem IsNot Nothing
        btnNewColumn.Enabled = IsAdminModeActive
        btnEditColumn.Enabled = IsAdminModeActive AndAlso hasItemSelected
        btnDeleteColumn.Enabled = IsAdminModeActive AndAlso hasItemSelected
        btnMoveDown.Enabled = IsAdminModeActive AndAlso hasItemSelected
        btnMoveUp.Enabled = IsAdminModeActive AndAlso hasItemSelected

        ' The variable is reused for the mapping list's selection.
        hasItemSelected = lvMapping.SelectedItems.Count > 0
        btnEditMapping.Enabled = IsAdminModeActive AndAlso hasItemSelected
        ' AndAlso short-circuits, so SelectedItems(0) is read only when a row is selected; delete
        ' needs a mapping that has a column.
        btnDeleteMapping.Enabled = IsAdminModeActive AndAlso hasItemSelected AndAlso
            DirectCast(lvMapping.SelectedItems(0), MappingItem).Mapping.Column IsNot Nothing
    End Sub

    Private Sub lvMapping_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvMapping.SelectedIndexChanged
        UpdateButtonStatus()
    End Sub

    Private Sub cmbTestStepTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTestStepTypes.SelectedIndexChanged
        lvMapping.Items.Clear()

        If cmbTestStepTypes.SelectedItem IsNot Nothing Then
            Dim selectedType = DirectCast(cmbTestStepTypes.SelectedItem, ExportTypeInfo)
            Dim typeIDByType As String = selectedType.TestStepType & "_" & selectedType.ID

            Dim ValueList As New List(Of MappingItem)
            Dim mi As MappingInfo
            ' One row per value of the selected type, each wrapping the mapping the handler
            ' returns for that value.
            For Each value As ExportValueBase In selectedType.Values
                mi = mExportSettingsHandler.GetMappingByValue(value)
                ValueList.Add(New MappingItem(mi))
            Next
            lvMapping.Items.AddRange(ValueList.ToArray)
        End If
    End Sub

    Private Sub btnEditMapping_Click(sender As Object, e As EventArgs) Handles btnEditMapping.Click
        If lvMapping.SelectedItems.Count > 0 Then
            Dim selectedMapping = DirectCast(lvMapping.SelectedItems(0), MappingItem)

            Dim allColumns As New List(Of ColumnInfo)()
            allColumns.AddRange(lbColumns.Items.Cast(Of ColumnInfo))

            Dim mappedColumns As New List(Of ColumnInfo)()

            For Each item As MappingItem In lvMapping.Items
                If item.Mapping.Column IsNot Nothing Then
                    mappedColumns.Add(item.Mapping.Column)
                End If
            Next

            ' This leaves the columns not yet used by any row of this step type, then adds back
            ' the selected row's own column. For example, with columns A, B and C, where A is
            ' mapped by another row and B by the selected row, Except leaves C and the next step
            ' gives C and B. A column can therefore be mapped at most once per step type.
            Dim availableColumns = allColumns.Except(mappedColumns).ToList()

            If selectedMapping.Mapping.Column IsNot Nothing Then
                availableColumns.Add(selectedMapping.Mapping.Column)
            End If

            Dim frmMap As New frmMapping(mFormSettingsHandler)
            frmMap.Init(selectedMapping.Mapping, availableColumns)
            If frmMap.ShowDialog() = DialogResult.OK Then
                ' The dialog writes its choice into the MappingInfo, and the row is redrawn to
                ' show it.
                frmMap.Save(selectedMapping.Mapping)
                selectedMapping.RefreshData()
            End If
        End If
    End Sub

    Private Sub btnDeleteMapping_Click(sender As Object, e As EventArgs) Handles btnDeleteMapping.Click
        If lvMapping.SelectedItems.Count > 0 Then
            Dim selectedMapping = DirectCast(lvMapping.SelectedItems(0), MappingItem)
            If selectedMapping.Mapping.Column IsNot Nothing Then

                If MessageBox.Show(My.Resources.Msg_DeleteMapping,
                                   My.Resources.Msg_TitleQuestion,
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question) = DialogResult.Yes Then
                    selectedMapping.Mapping.Column = Nothing
                    selectedMapping.RefreshData()
                    ' Set directly because the column is now Nothing, which matches the rule in
                    ' UpdateButtonStatus.
                    btnDeleteMapping.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called by Init with the stored flag and by the host to switch modes; UpdateButtonStatus
    ''' applies the flag to the buttons.
    ''' </summary>
    Public Sub ChangeAdminMode(Enabled As Boolean) Implements IOptionsControl.ChangeAdminMode
        IsAdminModeActive = Enabled
        UpdateButtonStatus()
    End Sub

    Public ReadOnly Property SaveOnChange As Boolean Implements IOptionsControl.SaveOnChange
        Get
            Return True
        End Get
    End Property

    Public Event SettingsChanged As IOptionsControl.SettingsChangedEventHandler Implements IOptionsControl.SettingsChanged

    Public Sub NotifySettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.NotifySettingsChanged
        ' Only changes from Calculations or TestStepProperties trigger a rebuild; other sources
        ' are ignored. The handler is saved before ReloadSettings, so its current mappings are
        ' written out first, and Init then refills both lists and the combo.
        If New List(Of EnumOptionChangedSource) From {
        EnumOptionChangedSource.Calculations,
        EnumOptionChangedSource.TestStepProperties
        }.Contains(source) Then
            mExportSettingsHandler.Save()
            mExportSettingsHandler.ReloadSettings()
            Init(mCommonSettingsHandler)
        End If
    End Sub
End Class
End Namespace
