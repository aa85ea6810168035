' A user control that lists the table rows of one tolerance set, each a value range with lower and
' upper deviations, and edits them through frmEditTableRow dialogs. Init must run first. It stores
' the caller's row list, which is changed in place, along with the built-in flag and the settings
' handler passed to each dialog. Both new and edited rows always get a lower deviation equal to
' the negative of the upper one. After every change the list view is rebuilt and the affected row
' is selected again. A built-in set disables all three buttons.
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common
Public Class uctTableSet
    Private mRows As List(Of TableRowInfo)
    Private mBuildIn As Boolean
    Private mFormSettingsHandler As Forms.SettingsHandler

    Sub Init(Rows As List(Of TableRowInfo), BuildIn As Boolean, FormSettingsHandler As Forms.SettingsHandler)
        mRows = Rows
        mBuildIn = BuildIn
        mFormSettingsHandler = FormSettingsHandler
        Call RefreshListView()
        Call EnableButtons()
    End Sub

    Private Sub RefreshListView()
        RefreshListView(Nothing)
    End Sub

    ''' <summary>
    ''' Rows are matched by reference, so the row passed in is selected again after the rebuild.
    ''' Nothing leaves no selection.
    ''' </summary>
    Private Sub RefreshListView(SelectedRow As TableRowInfo)
        Dim Item As TableRowItem, SelectedItem As TableRowItem

        lvRows.Items.Clear()
        For Each Row As TableRowInfo In mRows
            Item = New TableRowItem(Row)
            Call lvRows.Items.Add(Item)
            If Row Is SelectedRow Then SelectedItem = Item
        Next

        If SelectedItem IsNot Nothing Then SelectedItem.Selected = True

    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Dim f As frmEditTableRow, NewRow As TableRowInfo
        f = New frmEditTableRow(mFormSettingsHandler)
        If f.ShowDialog() = DialogResult.OK Then
            ' A dialog deviation of 0.2 gives a row with lower deviation -0.2 and upper deviation
            ' 0.2.
            NewRow = New TableRowInfo(f.MinValue, f.MaxValue, -f.Deviation, f.Deviation)     'Use symetric tolerances
            mRows.Add(NewRow)
            Call RefreshListView(NewRow)
        End If
        f.Dispose()
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Dim Item As TableRowItem, f As frmEditTableRow, Row As TableRowInfo
        ' Only the first selected item is used. The button is enabled only while at least one item
        ' is selected.
        Item = lvRows.SelectedItems(0)
        Row = Item.RowInfo
        f = New frmEditTableRow(mFormSettingsHandler)
        ' Only the upper deviation is loaded into the dialog, because saving rewrites the lower
        ' one as its negative. For example, a row with lower -0.1 and upper 0.3 becomes -0.3 and
        ' 0.3 once the dialog is confirmed.
        Call f.Init(Row.MinValue, Row.MaxValue, Row.UpperDeviation)
        If f.ShowDialog() = DialogResult.OK Then
            Row.MinValue = f.MinValue
            Row.MaxValue = f.MaxValue
            Row.LowerDeviation = -f.Deviation       'Use symetric tolerances
            Row.UpperDeviation = f.Deviation        'Use symetric tolerances
            Call RefreshListView(Row)
        End If
        f.Dispose()

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim SelectedItem As TableRowItem, SelectedRow As TableRowInfo

        If MessageBox.Show(My.Resources.Resources.Msg_DeleteRow, My.Resources.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

        SelectedItem = lvRows.SelectedItems(0)
        SelectedRow = SelectedItem.RowInfo
        ' The row is removed from the caller's own list, so the deletion is visible outside this
        ' control.
        mRows.Remove(SelectedRow)
        ' The view is rebuilt with no selection, so EnableButtons must follow to disable edit and
        ' delete.
        Call RefreshListView()
        Call EnableButtons()

    End Sub

    Private Sub lvRows_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvRows.SelectedIndexChanged
        EnableButtons()
    End Sub

    ''' <summary>
    ''' Edit and delete need a selected item because their handlers read SelectedItems(0). A
    ''' built-in set keeps every button disabled.
    ''' </summary>
    Private Sub EnableButtons()
        btnNew.Enabled = Not mBuildIn
        btnEdit.Enabled = lvRows.SelectedItems.Count > 0 And Not mBuildIn
        btnDelete.Enabled = lvRows.SelectedItems.Count > 0 And Not mBuildIn
    End Sub
End Class
End Namespace
