' A user control that lists the precision rows of one tolerance set and lets the user add, edit or
' delete them through frmEditPrecisionRow dialogs. Init must run first. It stores the caller's row
' list, which the control then changes in place, along with the built-in flag and the settings
' handler passed to each dialog. After every change the list view is rebuilt from the row list and
' the affected row is selected again. A built-in set disables all three buttons, so it stays
' read-only.
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common
Public Class uctPrecisionSet
    Private mRows As List(Of PrecisionRowInfo)
    Private mBuildIn As Boolean
    Private mFormSettingsHandler As Forms.SettingsHandler

    Sub Init(Rows As List(Of PrecisionRowInfo), BuildIn As Boolean, FormSettingsHandler As Forms.SettingsHandler)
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
    ''' Rebuilds every item from mRows and matches rows by reference, so the row passed in is
    ''' selected again after the rebuild. Passing Nothing leaves no item selected.
    ''' </summary>
    Private Sub RefreshListView(SelectedRow As PrecisionRowInfo)
        Dim Item As PrecisionRowItem, SelectedItem As PrecisionRowItem

        lvRows.Items.Clear()
        For Each Row As PrecisionRowInfo In mRows
            Item = New PrecisionRowItem(Row)
            Call lvRows.Items.Add(Item)
            If Row Is SelectedRow Then SelectedItem = Item
        Next

        If SelectedItem IsNot Nothing Then SelectedItem.Selected = True

    End Sub

    Private Sub EnableButtons()

        ' Edit and delete need a selected item because their handlers read SelectedItems(0).
        btnDelete.Enabled = lvRows.SelectedItems.Count > 0 And Not mBuildIn
        btnEdit.Enabled = lvRows.SelectedItems.Count > 0 And Not mBuildIn
        btnNew.Enabled = Not mBuildIn

    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Dim f As frmEditPrecisionRow, NewRow As PrecisionRowInfo
        f = New frmEditPrecisionRow(mFormSettingsHandler)
        ' On Cancel nothing is added. The dialog is disposed either way.
        If f.ShowDialog() = DialogResult.OK Then
            NewRow = New PrecisionRowInfo(f.Precision, f.Deviation)
            mRows.Add(NewRow)
            Call RefreshListView(NewRow)
        End If
        f.Dispose()
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Dim Item As PrecisionRowItem, f As frmEditPrecisionRow, Row As PrecisionRowInfo
        ' Only the first selected item is used. The button is enabled only while at least one item
        ' is selected.
        Item = lvRows.SelectedItems(0)
        Row = Item.RowInfo
        f = New frmEditPrecisionRow(mFormSettingsHandler)
        Call f.Init(Row.Precision, Row.Deviation)

        If f.ShowDialog() = DialogResult.OK Then
            ' The existing row object is updated in place, so the caller's list sees the change
            ' without removing and re-adding the row.
            Row.Precision = f.Precision
            Row.Deviation = f.Deviation
            Call RefreshListView(Row)
        End If
        f.Dispose()

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim SelectedItem As PrecisionRowItem, SelectedRow As PrecisionRowInfo

        ' Answering No leaves the row list unchanged.
        If MessageBox.Show(My.Resources.Resources.Msg_DeleteRow, My.Resources.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

        SelectedItem = lvRows.SelectedItems(0)
        SelectedRow = SelectedItem.RowInfo
        mRows.Remove(SelectedRow)
        ' The view is rebuilt with no selection, so EnableButtons must run afterwards to disable
        ' edit and delete again.
        Call RefreshListView()
        Call EnableButtons()

    End Sub

    Private Sub lvRows_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvRows.SelectedIndexChanged
        EnableButtons()
    End Sub
End Class
End Namespace
