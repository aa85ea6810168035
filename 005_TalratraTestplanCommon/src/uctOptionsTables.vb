' Options page that lets an administrator create, edit and delete table definitions and the
' columns and rows inside each one. Init takes two custom handlers from the common settings
' handler and fills the table combo box. Selecting a table fills both list views from that
' definition's Columns and Rows. Each editing handler changes the shared definition objects and
' then calls mTableSettingsHandler.Save at once. UpdateButtonState recomputes every button's
' enabled state after any change of admin mode, selection or item count, so Init must run before
' any button handler uses the handlers.
Imports Talratra.Testplan.Common.Tables

Namespace Talratra.Testplan.Common
Public Class uctOptionsTables
    Implements IOptionsControl

    ''' <summary>
    ''' Set once in Init; the other two handlers are looked up by name through this one.
    ''' </summary>
    Private mCommonSettingsHandler As ISettingsHandler
    Private mTableSettingsHandler As Tables.SettingsHandler
    Private mFormSettingsHandler As Forms.SettingsHandler
     
    ''' <summary>
    ''' Starts False, so every button stays disabled until the host calls ChangeAdminMode(True).
    ''' </summary>
    Private IsAdminModeActive As Boolean = False

#Region "Property/Event IOptionsControl"
    Public Event SettingsChanged As IOptionsControl.SettingsChangedEventHandler Implements IOptionsControl.SettingsChanged

    ''' <summary>
    ''' DirectCast throws if a named handler has another type; if the lookup returns Nothing, the
    ''' SupportAdditionalRows access below fails.
    ''' </summary>
    Public Sub Init(SettingsHandler As ISettingsHandler) Implements IOptionsControl.Init
        mCommonSettingsHandler = SettingsHandler
        mTableSettingsHandler = DirectCast(mCommonSettingsHandler.GetCustomSettingsHandlerByName("TableSettingsHandler"), Tables.SettingsHandler)
        mFormSettingsHandler = DirectCast(mCommonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler"), Forms.SettingsHandler)
        ' Without additional rows, the rows group is hidden and the third layout row is set to
        ' AutoSize, so its height follows its content instead of a fixed or percent size.
        If Not mTableSettingsHandler.SupportAdditionalRows Then
            grpRows.Visible = False
            tlpMain.RowStyles(2).SizeType = SizeType.AutoSize
        End If
        cmbTableDefinitions.Items.Clear()
        ' The combo holds the TableDefinitionInfo objects themselves, so every handler below can
        ' cast SelectedItem straight back to a definition.
        cmbTableDefinitions.Items.AddRange(mTableSettingsHandler.TableDefinitionList.ToArray)
        ' Setting SelectedIndex raises SelectedIndexChanged, which fills both list views; with no
        ' definitions nothing is selected and the lists stay empty.
        If cmbTableDefinitions.Items.Count > 0 Then cmbTableDefinitions.SelectedIndex = 0
        ' Still needed here, because an empty combo raises no selection event to call it.
        UpdateButtonState()
    End Sub

    Public ReadOnly Property DisplayName As String Implements IOptionsControl.DisplayName
        Get
            Return My.Resources.Options_Section_Table
        End Get
    End Property

    Public ReadOnly Property RestartRequired As Boolean Implements IOptionsControl.RestartRequired
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Called by the host; only the flag and button states change, the lists are left as they are.
    ''' </summary>
    Public Sub ChangeAdminMode(Enabled As Boolean) Implements IOptionsControl.ChangeAdminMode
        IsAdminModeActive = Enabled
        UpdateButtonState()
    End Sub

    ''' <summary>
    ''' Each editing handler above has already called mTableSettingsHandler.Save, so no pending
    ''' changes are held here.
    ''' </summary>
    Public Sub Save() Implements IOptionsControl.Save

    End Sub

#End Region

#Region "Private Funktionen"

#Region "Tabellen"
    Private Sub btnNewTable_Click(sender As Object, e As EventArgs) Handles btnNewTable.Click
        Dim f As New frmTable(mFormSettingsHandler)
        If f.ShowDialog = DialogResult.OK Then
            ' A fresh id and the dialog's name are set first; f.Save then writes the dialog's
            ' remaining values into the same object.
            Dim td As New TableDefinitionInfo(IdHelper.NewId, f.TableName)
            f.Save(td)
            ' The definition goes into the handler's list, which is what gets persisted, and into
            ' the combo; selecting it refills the list views through SelectedIndexChanged.
            mTableSettingsHandler.TableDefinitionList.Add(td)
            cmbTableDefinitions.Items.Add(td)
            cmbTableDefinitions.SelectedItem = td
            mTableSettingsHandler.Save()
            UpdateButtonState()
        End If
    End Sub

    Private Sub btnEditTable_Click(sender As Object, e As EventArgs) Handles btnEditTable.Click
        If cmbTableDefinitions.SelectedItem IsNot Nothing Then
            Dim td As TableDefinitionInfo = DirectCast(cmbTableDefinitions.SelectedItem, TableDefinitionInfo)
            Dim f As New frmTable(mFormSettingsHandler)
            f.Init(td)
            If f.ShowDialog = DialogResult.OK Then
                f.Save(td)
                ' After the name changes, the item is removed and put back at the same index so
                ' the combo reads its text again; selecting it afterwards reloads the list views.
                td.DisplayName = f.TableName
                Dim index = cmbTableDefinitions.Items.IndexOf(td)
                cmbTableDefinitions.Items.Remove(td)
                cmbTableDefinitions.Items.Insert(index, td)
                cmbTableDefinitions.SelectedItem = td
                mTableSettingsHandler.Save()
            End If
        End If
    End Sub

    Private Sub btnDeleteTable_Click(sender As Object, e As EventArgs) Handles btnDeleteTable.Click
        If cmbTableDefinitions.SelectedItem IsNot Nothing Then
            Dim td As TableDefinitionInfo = DirectCast(cmbTableDefinitions.SelectedItem, TableDefinitionInfo)
            ' Nothing is removed or saved unless the user answers Yes.
            If MessageBox.Show(My.Resources.Msg_DeleteTable, My.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                mTableSettingsHandler.TableDefinitionList.Remove(td)
                cmbTableDefinitions.Items.Remove(td)
                ' Selecting the first remaining table reloads the list views for it.
                If cmbTableDefinitions.Items.Count > 0 Then cmbTableDefinitions.SelectedIndex = 0
                mTableSettingsHandler.Save()
                UpdateButtonState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Example with admin mode on, one table and nothing selected in the lists: New/Edit table and
    ''' New column/row are enabled, Delete table is off because it needs at least two tables, and
    ''' every per-item button is off because it needs exactly one selected list item.
    ''' </summary>
    Private Sub UpdateButtonState()
        btnEditTable.Enabled = IsAdminModeActive
        btnNewTable.Enabled = IsAdminModeActive
        btnDeleteTable.Enabled = IsAdminModeActive AndAlso cmbTableDefinitions.Items.Count > 1
        btnNewColumn.Enabled = IsAdminModeActive AndAlso cmbTableDefinitions.SelectedIndex >= 0
        btnEditColumn.Enabled = IsAdminModeActive AndAlso lvColumns.SelectedItems.Count = 1
        btnDeleteColumn.Enabled = IsAdminModeActive AndAlso lvColumns.SelectedItems.Count = 1
        btnDownColumn.Enabled = IsAdminModeActive AndAlso lvColumns.SelectedItems.Count = 1
        btnUpColumn.Enabled = IsAdminModeActive AndAlso lvColumns.SelectedItems.Count = 1
        btnNewRow.Enabled = IsAdminModeActive AndAlso cmbTableDefinitions.SelectedIndex >= 0
        btnEditRow.Enabled = IsAdminModeActive AndAlso lvRows.SelectedItems.Count = 1
        btnDeleteRow.Enabled = IsAdminModeActive AndAlso lvRows.SelectedItems.Count = 1
        btnDownRow.Enabled = IsAdminModeActive AndAlso lvRows.SelectedItems.Count = 1
        btnUpRow.Enabled = IsAdminModeActive AndAlso lvRows.SelectedItems.Count = 1
    End Sub

    ''' <summary>
    ''' Both lists are cleared first, so a missing selection (the cast yields Nothing) leaves them
    ''' empty rather than stale.
    ''' </summary>
    Private Sub cmbTableDefinitions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTableDefinitions.SelectedIndexChanged
        lvColumns.Items.Clear()
        lvRows.Items.Clear()
        Dim td As TableDefinitionInfo = DirectCast(cmbTableDefinitions.SelectedItem, TableDefinitionInfo)
        If td IsNot Nothing Then
            ' Each ColumnItem/RowItem wraps the definition object, so edits made through an item
            ' change td directly.
            lvColumns.Items.AddRange(td.Columns.Select(Function(c) New ColumnItem(c)).ToArray)
            lvRows.Items.AddRange(td.Rows.Select(Function(r) New RowItem(r)).ToArray)
        End If
        UpdateButtonState()
    End Sub

    Private Sub btnNewColumn_Click(sender As Object, e As EventArgs) Handles btnNewColumn.Click
        Dim td As TableDefinitionInfo = DirectCast(cmbTableDefinitions.SelectedItem, TableDefinitionInfo)
        If td IsNot Nothing Then
            Dim f As New frmTableColumn(mFormSettingsHandler, mTableSettingsHandler)
            If f.ShowDialog = DialogResult.OK Then
                Dim cd As New ColumnDefinitionInfo
                cd.Id = IdHelper.NewId
                ' The new rank is one above the current highest. Example: ranks 0, 1, 4 give 5.
                ' For the first column, Rank keeps whatever the new object starts with.
                If td.Columns.Count > 0 Then cd.Rank = td.Columns.Max(Function(c) c.Rank) + 1
                f.Save(cd)
                td.Columns.Add(cd)
                Dim cdItem As New ColumnItem(cd)
                lvColumns.Items.Add(cdItem)
                cdItem.Selected = True
                mTableSettingsHandler.Save()
            End If
            ' Runs even when the dialog is cancelled.
            UpdateButtonState()
        End If
    End Sub

    Private Sub btnEditColumn_Click(sender As Object, e As EventArgs) Handles btnEditColumn.Click
        If lvColumns.SelectedItems.Count <> 0 Then
            Dim cdItem As ColumnItem = DirectCast(lvColumns.SelectedItems(0), ColumnItem)
            Dim cd As ColumnDefinitionInfo = cdItem.Column
            Dim f As New frmTableColumn(mFormSettingsHandler, mTableSettingsHandler)
            f.Init(cd)
            If f.ShowDialog = DialogResult.OK Then
                f.Save(cd)
                ' Updates the list view text from the edited definition; the list order is
                ' unchanged.
                cdItem.RefreshItem()
                mTableSettingsHandler.Save()
            End If
        End If
    End Sub

    Private Sub btnDeleteColumn_Click(sender As Object, e As EventArgs) Handles btnDeleteColumn.Click
        If lvColumns.SelectedItems.Count <> 0 Then
            Dim cdItem As ColumnItem = DirectCast(lvColumns.SelectedItems(0), ColumnItem)
            Dim td As TableDefinitionInfo = DirectCast(cmbTableDefinitions.SelectedItem, TableDefinitionInfo)
            If td IsNot Nothing Then
                Dim cd As ColumnDefinitionInfo = cdItem.Column
                If MessageBox.Show(My.Resources.Msg_DeleteTableColumn, My.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    lvColumns.Items.Remove(cdItem)
                    ' The item is removed from both the view and the definition, so the two stay
                    ' in step.
                    td.Columns.Remove(cd)
                    'Rank nachkorrigieren
                    If td.Columns.Count > 0 Then
                        ' Ranks are renumbered to list positions. Example: ranks 0, 1, 2 with the
                        ' middle one deleted become 0, 1. This relies on td.Columns already being
                        ' in rank order, which the move handlers keep by sorting.
                        td.Columns.ForEach(Sub(c) c.Rank = td.Columns.IndexOf(c))
                    End If
                    mTableSettingsHandler.Save()
                End If
                UpdateButtonState()
            End If
        End If
    End Sub

    Private Sub btnColumnUp_Click(sender As Object, e As EventArgs) Handles btnUpColumn.Click
        If lvColumns.SelectedItems.Count <> 0 Then
            Dim cdItem As ColumnItem = DirectCast(lvColumns.SelectedItems(0), ColumnItem)
            Dim td As TableDefinitionInfo = DirectCast(cmbTableDefinitions.SelectedItem, TableDefinitionInfo)
            If td IsNot Nothing Then
                ' The list view order mirrors td.Columns, so the view index also marks the
                ' neighbour in the definition.
                Dim index = lvColumns.Items.IndexOf(cdItem)
                ' The top item cannot move up.
                If index <> 0 Then
                    Dim next_cdItem = DirectCast(lvColumns.Items(index - 1), ColumnItem)
                    Dim tmp As Integer
                    ' The two ranks are swapped rather than reset to indices, so gaps left by
                    ' max+1 ranks are kept. Example: ranks 1 and 4 become 4 and 1.
                    tmp = cdItem.Column.Rank
                    cdItem.Column.Rank = next_cdItem.Column.Rank
                    next_cdItem.Column.Rank = tmp
                    lvColumns.Items.Remove(cdItem)
                    lvColumns.Items.Insert(index - 1, cdItem)
                    ' The item is reselected after Remove/Insert so the move buttons stay enabled
                    ' for repeated clicks.
                    cdItem.Selected = True
                    cdItem.RefreshItem()
                    next_cdItem.RefreshItem()
                    ' Re-sorting keeps td.Columns in rank order, which the renumbering on delete
                    ' depends on.
                    td.Columns.Sort(New SortColumnByRank)
                    mTableSettingsHandler.Save()
                End If
            End If
        End If
    End Sub

    Private Sub btnColumnDown_Click(sender As Object, e As EventArgs) Handles btnDownColumn.Click
        If lvColumns.SelectedItems.Count <> 0 Then
            Dim cdItem As ColumnItem = DirectCast(lvColumns.SelectedItems(0), ColumnItem)
            Dim td As TableDefinitionInfo = DirectCast(cmbTableDefinitions.SelectedItem, TableDefinitionInfo)
            If td IsNot Nothing Then
                Dim index = lvColumns.Items.IndexOf(cdItem)
                ' The bottom item cannot move down; otherwise this mirrors the move-up handler
                ' with index + 1.
                If index <> lvColumns.Items.Count - 1 Then
                    Dim next_cdItem = DirectCast(lvColumns.Items(index + 1), ColumnItem)
                    Dim tmp As Integer
                    tmp = cdItem.Column.Rank
                    cdItem.Column.Rank = next_cdItem.Column.Rank
                    next_cdItem.Column.Rank = tmp
                    lvColumns.Items.Remove(cdItem)
                    lvColumns.Items.Insert(index + 1, cdItem)
                    cdItem.Selected = True
                    cdItem.RefreshItem()
                    next_cdItem.RefreshItem()
                    td.Columns.Sort(New SortColumnByRank)
                    mTableSettingsHandler.Save()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selection changes only affect which per-item buttons are enabled.
    ''' </summary>
    Private Sub lvColumns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvColumns.SelectedIndexChanged
        UpdateButtonState()
    End Sub
#End Region

#Region "Rows"

    Private Sub btnNewRow_Click(sender As Object, e As EventArgs) Handles btnNewRow.Click
        Dim td As TableDefinitionInfo = DirectCast(cmbTableDefinitions.SelectedItem, TableDefinitionInfo)
        If td IsNot Nothing Then
            Dim f As New frmTableRow(mFormSettingsHandler)
            If f.ShowDialog = DialogResult.OK Then
                Dim rd As New RowDefinitionInfo
                rd.Id = IdHelper.NewId
                ' Same max+1 rank rule as for columns. Example: row ranks 0, 2 give 3.
                If td.Rows.Count > 0 Then rd.Rank = td.Rows.Max(Function(c) c.Rank) + 1
                f.Save(rd)
                td.Rows.Add(rd)
                Dim rdItem As New RowItem(rd)
                lvRows.Items.Add(rdItem)
                rdItem.Selected = True
                mTableSettingsHandler.Save()
            End If
            ' Runs even when the dialog is cancelled, like the column version.
            UpdateButtonState()
        End If
    End Sub

    Private Sub btnEditRow_Click(sender As Object, e As EventArgs) Handles btnEditRow.Click
        If lvRows.SelectedItems.Count <> 0 Then
            Dim rdItem As RowItem = DirectCast(lvRows.SelectedItems(0), RowItem)
            Dim rd As RowDefinitionInfo = rdItem.Row
            Dim f As New frmTableRow(mFormSettingsHandler)
            f.Init(rd)
            If f.ShowDialog = DialogResult.OK Then
                f.Save(rd)
                ' Refreshes only this row's text in the list view.
                rdItem.RefreshItem()
                mTableSettingsHandler.Save()
            End If
        End If
    End Sub

    Private Sub btnDeleteRow_Click(sender As Object, e As EventArgs) Handles btnDeleteRow.Click
        If lvRows.SelectedItems.Count <> 0 Then
            Dim rdItem As RowItem = DirectCast(lvRows.SelectedItems(0), RowItem)
            Dim td As TableDefinitionInfo = DirectCast(cmbTableDefinitions.SelectedItem, TableDefinitionInfo)
            If td IsNot Nothing Then
                Dim rd As RowDefinitionInfo = rdItem.Row
                If MessageBox.Show(My.Resources.Msg_DeleteTableRow, My.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    lvRows.Items.Remove(rdItem)
                    ' The row leaves both the view and the definition before ranks are renumbered.
                    td.Rows.Remove(rd)
                    'Rank nachkorrigieren
                    If td.Rows.Count > 0 Then
                        ' Ranks become list positions, e.g. 0, 1, 2, 3 with index 1 deleted become
                        ' 0, 1, 2; td.Rows is kept sorted by the move handlers.
                        td.Rows.ForEach(Sub(r) r.Rank = td.Rows.IndexOf(r))
                    End If
                    mTableSettingsHandler.Save()
                End If
                UpdateButtonState()
            End If
        End If
    End Sub

    Private Sub btnRowUp_Click(sender As Object, e As EventArgs) Handles btnUpRow.Click
        If lvRows.SelectedItems.Count <> 0 Then
            Dim rdItem As RowItem = DirectCast(lvRows.SelectedItems(0), RowItem)
            Dim td As TableDefinitionInfo = DirectCast(cmbTableDefinitions.SelectedItem, TableDefinitionInfo)
            If td IsNot Nothing Then
                Dim index = lvRows.Items.IndexOf(rdItem)
                ' Swaps ranks with the row above, moves the view item one place up and re-sorts
                ' td.Rows so both orders still match.
                If index <> 0 Then
                    Dim next_rdItem = DirectCast(lvRows.Items(index - 1), RowItem)
                    Dim tmp As Integer
                    tmp = rdItem.Row.Rank
                    rdItem.Row.Rank = next_rdItem.Row.Rank
                    next_rdItem.Row.Rank = tmp
                    lvRows.Items.Remove(rdItem)
                    lvRows.Items.Insert(index - 1, rdItem)
                    rdItem.Selected = True
                    rdItem.RefreshItem()
                    next_rdItem.RefreshItem()
                    td.Rows.Sort(New SortRowByRank)
                    mTableSettingsHandler.Save()
                End If
            End If
        End If
    End Sub

    Private Sub btnRowDown_Click(sender As Object, e As EventArgs) Handles btnDownRow.Click
        If lvRows.SelectedItems.Count <> 0 Then
            Dim rdItem As RowItem = DirectCast(lvRows.SelectedItems(0), RowItem)
            Dim td As TableDefinitionInfo = DirectCast(cmbTableDefinitions.SelectedItem, TableDefinitionInfo)
            If td IsNot Nothing Then
                Dim index = lvRows.Items.IndexOf(rdItem)
                ' Mirror of the move-up handler for the row below; the last row is left in place.
                If index <> lvRows.Items.Count - 1 Then
                    Dim next_rdItem = DirectCast(lvRows.Items(index + 1), RowItem)
                    Dim tmp As Integer
                    tmp = rdItem.Row.Rank
                    rdItem.Row.Rank = next_rdItem.Row.Rank
                    next_rdItem.Row.Rank = tmp
                    lvRows.Items.Remove(rdItem)
                    lvRows.Items.Insert(index + 1, rdItem)
                    rdItem.Selected = True
                    rdItem.RefreshItem()
                    next_rdItem.RefreshItem()
                    td.Rows.Sort(New SortRowByRank)
                    mTableSettingsHandler.Save()
                End If
            End If
        End If
    End Sub

    Private Sub lvRows_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvRows.SelectedIndexChanged
        UpdateButtonState()
    End Sub
#End Region

    ''' <summary>
    ''' Returns False to the host, because this page persists each edit itself through the table
    ''' settings handler.
    ''' </summary>
    Public ReadOnly Property SaveOnChange As Boolean Implements IOptionsControl.SaveOnChange
        Get
            Return False
        End Get
    End Property
#End Region

    Public Sub NotifySettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.NotifySettingsChanged

    End Sub

    Public Sub OnDisplayed() Implements IOptionsControl.OnDisplayed

    End Sub
End Class
End Namespace
