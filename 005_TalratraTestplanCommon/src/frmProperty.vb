' Provides a dialog that edits one property definition: its display name, calculation name,
' property type and test step type and, for list-type properties, an ordered list of values. The
' caller builds the form with an optional settings handler, calls Init to load a definition, shows
' the dialog, and on OK calls Save to write the fields back. Values loaded by Init wait in mValues
' until the property type combo selects List. From then on lvValues is the working copy that the
' add, edit, delete and move buttons change, and Save reads from it. After Load, every move or
' resize of the window is stored through the settings handler.
Namespace Talratra.Testplan.Common
Public Class frmProperty
    ''' <summary>
    ''' Stays True until Load, so restoring the window settings in the constructor does not raise
    ''' SizeChanged or LocationChanged and save the settings again.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler
    Const FORM_NAME = "Testplan.Property"
    Private mTestStepTypes As New List(Of TestStep.TestStepInfo)
    ''' <summary>
    ''' Holds the values from Init, plus a generated undefined entry. Adding and deleting values in
    ''' the list view do not change this list.
    ''' </summary>
    Private mValues As New List(Of Properties.ListValueDefinition)


    Public Sub New(ByVal FormSettingsHandler As Forms.SettingsHandler)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = My.Resources.logo

        mFormSettingsHandler = FormSettingsHandler
        If (mFormSettingsHandler IsNot Nothing) Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
        ' Add any initialization after the InitializeComponent() call.
        cmbPropertyType.Items.AddRange(Properties.PropertyTypeInfo.List.ToArray)
        ' Setting the index raises cmbPropertyType_SelectedIndexChanged, which also sets the first
        ' button states.
        cmbPropertyType.SelectedIndex = 0

        ' The undefined entry comes first, so index 0 is the default, and Init can match a
        ' definition whose step type is Undefined.
        mTestStepTypes.Add(New TestStep.TestStepInfo(My.Resources.TestStepType_Undefined, TestStep.EnumTestStepType.Undefined))
        mTestStepTypes.AddRange(TestStep.TestStepInfo.GetTypeList())
        cmbTestStepType.Items.AddRange(mTestStepTypes.ToArray)
        cmbTestStepType.SelectedIndex = 0

    End Sub


    Public Sub Init(ByVal propertyDefinition As Properties.PropertyDefinition)
        txtDisplayName.Text = propertyDefinition.DisplayName
        txtCalculationName.Text = propertyDefinition.CalculationName
        ' The values are staged before the type is set, because the property type assignment on
        ' the next line raises the handler that copies mValues into lvValues. Swapping these two
        ' lines would leave the list view empty.
        mValues.AddRange(propertyDefinition.ListValues)
        cmbPropertyType.SelectedItem = Properties.PropertyTypeInfo.GetByType(propertyDefinition.PropertyType)
        ' Matches the step type by its enum value, and returns Nothing when no entry has it.
        cmbTestStepType.SelectedItem = mTestStepTypes.FirstOrDefault(Function(t)
                                                                         Return t.TestStepType = propertyDefinition.TestStepType
                                                                     End Function)

    End Sub

    Public Sub Save(ByVal propertyDefinition As Properties.PropertyDefinition)
        propertyDefinition.DisplayName = txtDisplayName.Text
        propertyDefinition.CalculationName = txtCalculationName.Text
        propertyDefinition.PropertyType = DirectCast(cmbPropertyType.SelectedItem, Properties.PropertyTypeInfo).PropertyType
        propertyDefinition.TestStepType = DirectCast(cmbTestStepType.SelectedItem, TestStep.TestStepInfo).TestStepType
        ' Clears the list, then renumbers ranks 1..n in the current display order, then adds the
        ' value objects in that order. For non-List types lvValues is empty, so ListValues ends
        ' empty.
        propertyDefinition.ListValues.Clear()
        UpdateRank()
        For Each item As Properties.ListValueItem In lvValues.Items
            propertyDefinition.ListValues.Add(item.Value)
        Next
    End Sub

    Private Sub frmProperty_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only from here on do the window events store the settings.
        IsLoading = False
    End Sub

    Private Sub frmProperty_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If (IsLoading = False) AndAlso (mFormSettingsHandler IsNot Nothing) Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmProperty_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If (IsLoading = False) AndAlso (mFormSettingsHandler IsNot Nothing) Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtDisplayName_TextChanged(sender As Object, e As EventArgs) Handles txtDisplayName.TextChanged
        ' OK stays disabled while the display name is empty.
        btnOK.Enabled = (txtDisplayName.Text.Length > 0)
    End Sub

    Private Sub btnNewValue_Click(sender As Object, e As EventArgs) Handles btnNewValue.Click
        Dim dialog As New frmListValue(mFormSettingsHandler)
        If (dialog.ShowDialog = DialogResult.OK) Then
            Dim value As New Properties.ListValueDefinition()
            ' The new value gets an id one above the highest id shown and goes last in rank. For
            ' example, with ids 0 and 3 and two items, it gets Id 4 and Rank 3.
            value.Id = GetNextId()
            value.IsUndefinedValue = False
            value.Rank = lvValues.Items.Count + 1
            dialog.Save(value)
            lvValues.Items.Add(New Properties.ListValueItem(value))
        End If
        dialog.Dispose()
    End Sub

    Private Sub cmbPropertyType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPropertyType.SelectedIndexChanged
        Dim propertyType As Properties.PropertyTypeInfo = cmbPropertyType.SelectedItem
        If (propertyType IsNot Nothing) Then
            If (propertyType.PropertyType = Properties.EnumPropertyType.List) Then
                If (mValues.Count = 0) Then
                    ' With no values yet, an undefined entry with Id 0 and Rank 1 is created. Its
                    ' IsUndefinedValue flag makes UpdateButtonStatus disable edit and delete for
                    ' it.
                    Dim undefValue As New Properties.ListValueDefinition
                    undefValue.Id = 0
                    undefValue.DisplayName = My.Resources.TestStepType_Undefined
                    undefValue.Rank = 1
                    undefValue.IsUndefinedValue = True
                    mValues.Add(undefValue)
                End If
                ' Each value is wrapped in a ListValueItem and appended; the Function form returns
                ' the added item, which is ignored. The list view is rebuilt from mValues, so
                ' items added or deleted since the last switch are not carried over.
                mValues.ForEach(Function(v As Properties.ListValueDefinition)
                                    Return lvValues.Items.Add(New Properties.ListValueItem(v))
                                End Function)
            Else
                ' Any type other than List clears the list view, so Save will store no values.
                lvValues.Items.Clear()
            End If
            UpdateButtonStatus()
        End If
    End Sub

    ''' <summary>
    ''' Starts maxId at Integer.MinValue so an empty list gives Max(0, MinValue + 1) = 0 without
    ''' overflow. Ids 0 and 2 give 3.
    ''' </summary>
    Private Function GetNextId() As Integer
        Dim result As Integer = 0
        Dim maxId As Integer = Integer.MinValue
        For Each lvItem As Properties.ListValueItem In lvValues.Items
            maxId = Math.Max(lvItem.Value.Id, maxId)
        Next
        Return Math.Max(result, maxId + 1)
    End Function

    ''' <summary>
    ''' New is only enabled for List types. Edit and delete need a selected item that is not the
    ''' undefined value, while moving is allowed for any selected item, the undefined one included.
    ''' </summary>
    Private Sub UpdateButtonStatus()
        Dim propertyType As Properties.PropertyTypeInfo = cmbPropertyType.SelectedItem
        btnNewValue.Enabled = (propertyType IsNot Nothing) AndAlso (propertyType.PropertyType = Properties.EnumPropertyType.List)
        Dim selectedItem As Properties.ListValueItem = Nothing
        If (lvValues.SelectedItems.Count > 0) Then
            selectedItem = DirectCast(lvValues.SelectedItems(0), Properties.ListValueItem)
        End If
        btnEditValue.Enabled = (selectedItem IsNot Nothing) AndAlso (selectedItem.Value.IsUndefinedValue = False)
        btnDeleteValue.Enabled = (selectedItem IsNot Nothing) AndAlso (selectedItem.Value.IsUndefinedValue = False)
        btnMoveDown.Enabled = (selectedItem IsNot Nothing)
        btnMoveUp.Enabled = (selectedItem IsNot Nothing)
    End Sub

    Private Sub lbValues_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvValues.SelectedIndexChanged
        UpdateButtonStatus()
    End Sub

    Private Sub btnEditValue_Click(sender As Object, e As EventArgs) Handles btnEditValue.Click
        ' The Integer count converts to Boolean, so any nonzero count counts as True.
        If (lvValues.SelectedItems.Count) Then
            Dim lvItem As Properties.ListValueItem = DirectCast(lvValues.SelectedItems(0), Properties.ListValueItem)
            Dim value As Properties.ListValueDefinition = lvItem.Value
            Dim dialog As New frmListValue(mFormSettingsHandler)
            dialog.Init(value)
            If (dialog.ShowDialog = DialogResult.OK) Then
                ' The dialog writes straight into the value object shared with the list item.
                ' RefreshData then updates the shown text.
                dialog.Save(value)
                lvItem.RefreshData()
            End If
            dialog.Dispose()
        End If
    End Sub

    Private Sub btnDeleteValue_Click(sender As Object, e As EventArgs) Handles btnDeleteValue.Click
        If (lvValues.SelectedItems.Count) Then
            Dim lvItem As Properties.ListValueItem = DirectCast(lvValues.SelectedItems(0), Properties.ListValueItem)
            If (MessageBox.Show(My.Resources.Msg_ConfirmDeleteValue, My.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                lvValues.Items.Remove(lvItem)
                ' Closes the gap left by the removal, so ranks 1,2,3 with 2 removed become 1,2.
                UpdateRank()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sorts the items by their stored Rank, renumbers them 1..n, and rebuilds the list view in
    ''' that order. For example, ranks 1,3,4 become 1,2,3. List.Sort is not stable, so items with
    ''' equal ranks may swap.
    ''' </summary>
    Private Sub UpdateRank()
        Dim itemList As List(Of Properties.ListValueItem) = lvValues.Items.OfType(Of Properties.ListValueItem).ToList
        itemList.Sort(Function(a, b) a.Value.Rank.CompareTo(b.Value.Rank))
        itemList.ForEach(Sub(v) v.Value.Rank = itemList.IndexOf(v) + 1)
        ' The selection is read before Clear drops it. Because the same item objects are re-added,
        ' Selected can be set on them again.
        Dim selectedItem As Properties.ListValueItem = Nothing
        If (lvValues.SelectedItems.Count > 0) Then
            selectedItem = DirectCast(lvValues.SelectedItems(0), Properties.ListValueItem)
        End If
        lvValues.Items.Clear()
        lvValues.Items.AddRange(itemList.ToArray)
        If (selectedItem IsNot Nothing) Then
            selectedItem.Selected = True
        End If
    End Sub

    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click
        If (lvValues.SelectedItems.Count) Then
            Dim item As Properties.ListValueItem = DirectCast(lvValues.SelectedItems(0), Properties.ListValueItem)
            ' The top item cannot move up.
            If (lvValues.Items.IndexOf(item) <> 0) Then
                Dim curIdx As Integer = lvValues.Items.IndexOf(item)
                lvValues.Items.Remove(item)
                lvValues.Items.Insert(curIdx - 1, item)
                item.Selected = True
                ' Ranks are first rewritten from the new display order, so the sort by rank in
                ' UpdateRank keeps the move. For example, A1,B2,C3 with C moved up shows A,C,B,
                ' and these get ranks 1,2,3.
                Dim itemList As List(Of Properties.ListValueItem) = lvValues.Items.OfType(Of Properties.ListValueItem).ToList
                itemList.ForEach(Sub(v) v.Value.Rank = itemList.IndexOf(v) + 1)
                UpdateRank()
            End If
        End If
    End Sub

    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click
        If (lvValues.SelectedItems.Count) Then
            Dim item As Properties.ListValueItem = DirectCast(lvValues.SelectedItems(0), Properties.ListValueItem)
            ' The last item cannot move down.
            If (lvValues.Items.IndexOf(item) <> (lvValues.Items.Count - 1)) Then
                Dim curIdx As Integer = lvValues.Items.IndexOf(item)
                lvValues.Items.Remove(item)
                lvValues.Items.Insert(curIdx + 1, item)
                item.Selected = True
                ' As in btnMoveUp_Click, the display order becomes the rank before UpdateRank
                ' sorts, or the sort would undo the move.
                Dim itemList As List(Of Properties.ListValueItem) = lvValues.Items.OfType(Of Properties.ListValueItem).ToList
                itemList.ForEach(Sub(v) v.Value.Rank = itemList.IndexOf(v) + 1)
                UpdateRank()
            End If
        End If
    End Sub


End Class
End Namespace
