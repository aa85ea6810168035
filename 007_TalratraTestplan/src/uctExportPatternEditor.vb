' Edits the export patterns of one object type inside a user control. Init fills the combo box
' with the handler's pattern definitions of that type and picks the value list for hole-thread or
' chamfer notes. Selecting a pattern loads its end marker, conditions, elements and calculated
' values into the text box and three list views. mCurrentPattern is the shared state the buttons
' act on, and the dialogs write straight into its child lists. The end marker is copied from the
' text box only on save. Element order lives in each element's 0-based Position, which the delete
' and move buttons renumber or swap.
Imports Talratra.Testplan.Common.TestStep

Public Class uctExportPatternEditor
    ''' <summary>
    ''' Filled in Init from PatternSettingsHandler; patterns made with New or Save As are added here
    ''' and to the combo box.
    ''' </summary>
    Private mPatternList As New List(Of PatternDefinitionInfo)
    ''' <summary>
    ''' Set by cmbPattern_SelectedIndexChanged; Nothing before the first selection and after the
    ''' last pattern is deleted.
    ''' </summary>
    Private mCurrentPattern As PatternDefinitionInfo
    Private mCurrentType As EnumObjectType
    ''' <summary>
    ''' Values offered by the element and calculation dialogs; stays the empty initial list for
    ''' object types other than hole-thread and chamfer notes.
    ''' </summary>
    Private mValueList As New List(Of TestStepValueInfo)

    Public Sub Init(ObjectType As EnumObjectType, activateEditButtons As Boolean)
        mCurrentType = ObjectType

        mPatternList = PatternSettingsHandler.GetHandler.PatternDefinitionList
        ' Only patterns of the requested type are shown, appended to whatever the combo box
        ' already holds.
        cmbPattern.Items.AddRange(mPatternList.Where(Function(p) p.ObjectType = mCurrentType).ToArray())
        If cmbPattern.Items.Count > 0 Then
            ' Setting the index raises SelectedIndexChanged, so the first pattern is loaded into
            ' the editor before Init returns.
            cmbPattern.SelectedIndex = 0
        End If

        Select Case mCurrentType
            Case EnumObjectType.HoleThreadNote
                mValueList = TestStepValueInfo.GetValueListByType(GetType(TestStepHole))
            Case EnumObjectType.ChamferNote
                mValueList = TestStepValueInfo.GetValueListByType(GetType(TestStepChamfer))
        End Select

        UnlockEditButtons(activateEditButtons)
    End Sub

    ''' <summary>
    ''' Switches every editing and saving button together; the combo box and list views are
    ''' untouched, so patterns can still be browsed with editing locked.
    ''' </summary>
    Public Sub UnlockEditButtons(unlock As Boolean)
        btnConditionDelete.Enabled = unlock
        btnConditionEdit.Enabled = unlock
        btnDeleteCalculatedValue.Enabled = unlock
        btnDeleteElement.Enabled = unlock
        btnDeletePattern.Enabled = unlock
        btnEditCalculatedValue.Enabled = unlock
        btnEditElement.Enabled = unlock
        btnEditPattern.Enabled = unlock
        btnElementDown.Enabled = unlock
        btnElementUp.Enabled = unlock
        btnNewCalculatedValue.Enabled = unlock
        btnNewCondition.Enabled = unlock
        btnNewElement.Enabled = unlock
        btnNewPattern.Enabled = unlock
        btnSave.Enabled = unlock
        btnSaveAs.Enabled = unlock
    End Sub

#Region "Pattern Management"
    Private Sub btnNewPattern_Click(sender As Object, e As EventArgs) Handles btnNewPattern.Click
        Dim name = InputBox("Pattern Name:")
        ' InputBox returns an empty string on cancel, so an empty name creates nothing.
        If (name = "") Then
            Return
        End If
        mCurrentPattern = New PatternDefinitionInfo(name, mCurrentType, "")
        mPatternList.Add(mCurrentPattern)
        cmbPattern.Items.Add(mCurrentPattern)
        ' Selecting the new item triggers the load handler, which clears the list views for the
        ' empty pattern.
        cmbPattern.SelectedItem = mCurrentPattern
    End Sub

    Private Sub btnEditPattern_Click(sender As Object, e As EventArgs) Handles btnEditPattern.Click
        If (mCurrentPattern IsNot Nothing) Then
            Dim name = InputBox("Pattern Name:")
            If (name <> "") Then
                mCurrentPattern.Name = name
                ' Removing and reinserting at the same index makes the combo box show the new
                ' name; setting the index again reloads the pattern.
                Dim idx = cmbPattern.Items.IndexOf(mCurrentPattern)
                cmbPattern.Items.Remove(mCurrentPattern)
                cmbPattern.Items.Insert(idx, mCurrentPattern)
                cmbPattern.SelectedIndex = idx
            End If
        End If
    End Sub

    Private Sub btnDeletePattern_Click(sender As Object, e As EventArgs) Handles btnDeletePattern.Click
        If (mCurrentPattern IsNot Nothing) Then
            If (MessageBox.Show("Do you really want to delete the selected pattern?", "Talratra.Testplan - Question", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                Dim handler As PatternSettingsHandler = PatternSettingsHandler.GetHandler()
                ' Only patterns already in the handler's list are removed; an unsaved pattern is
                ' left in place.
                If (handler.PatternDefinitionList.Contains(mCurrentPattern)) Then
                    ' handler.Save is not called here, so the removal is written only by a later
                    ' save.
                    handler.PatternDefinitionList.Remove(mCurrentPattern)
                    cmbPattern.Items.Remove(mCurrentPattern)
                    If (cmbPattern.Items.Count > 0) Then
                        ' Selecting another pattern reloads the editor through the change handler;
                        ' with none left the fields are cleared by hand.
                        cmbPattern.SelectedIndex = 0
                    Else
                        mCurrentPattern = Nothing
                        txtEndMarker.Text = ""
                        lvConditions.Items.Clear()
                        lvElements.Items.Clear()
                        lvCalculatedValues.Items.Clear()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If (mCurrentPattern IsNot Nothing) Then
            'End Marker
            mCurrentPattern.EndMarker = txtEndMarker.Text

            'Save
            Dim handler As PatternSettingsHandler = PatternSettingsHandler.GetHandler()
            ' Patterns made with New or Save As exist only locally until this first save adds
            ' them.
            If (Not handler.PatternDefinitionList.Contains(mCurrentPattern)) Then
                handler.PatternDefinitionList.Add(mCurrentPattern)
            End If
            handler.Save()
        End If
    End Sub

    Private Sub btnSaveAs_Click(sender As Object, e As EventArgs) Handles btnSaveAs.Click
        If (mCurrentPattern IsNot Nothing) Then
            Dim name = InputBox("Pattern Name:")
            If (name = "") Then
                Return
            End If
            Dim newPattern As PatternDefinitionInfo = mCurrentPattern.Clone(name)
            ' Takes the end marker from the text box, so unsaved marker text goes to the copy.
            newPattern.EndMarker = txtEndMarker.Text
            mPatternList.Add(newPattern)
            cmbPattern.Items.Add(newPattern)
            ' The selection change makes the copy mCurrentPattern, so the save below stores the
            ' copy rather than its source.
            cmbPattern.SelectedItem = newPattern
            ' The handler ignores sender and e, so Nothing is passed for both.
            btnSave_Click(Nothing, Nothing)
        End If
    End Sub
#End Region

#Region "Condition Management"

    Private Sub btnNewCondition_Click(sender As Object, e As EventArgs) Handles btnNewCondition.Click
        If (mCurrentPattern Is Nothing) Then
            Return
        End If
        Dim dialog As New frmPatternCondition()
        If (dialog.ShowDialog() = DialogResult.OK) Then
            Dim cond As New ConditionInfo()
            dialog.Save(cond)
            mCurrentPattern.Conditions.Add(cond)
            ' The dialog has filled the new ConditionInfo; its row is added and selected.
            lvConditions.Items.Add(New ConditionItem(cond)).Selected = True
        End If
    End Sub

    Private Sub btnConditionEdit_Click(sender As Object, e As EventArgs) Handles btnConditionEdit.Click
        If (lvConditions.SelectedItems.Count = 0) Then
            Return
        End If
        Dim item As ConditionItem = CType(lvConditions.SelectedItems(0), ConditionItem)
        Dim dialog As New frmPatternCondition()
        dialog.Init(item.Condition)
        If (dialog.ShowDialog() = DialogResult.OK) Then
            ' The selected condition object is changed in place; RefreshData updates its row text.
            dialog.Save(item.Condition)
            item.RefreshData()
        End If
    End Sub

    Private Sub btnConditionDelete_Click(sender As Object, e As EventArgs) Handles btnConditionDelete.Click
        If (lvConditions.SelectedItems.Count = 0) Then
            Return
        End If
        Dim item As ConditionItem = CType(lvConditions.SelectedItems(0), ConditionItem)
        ' Removes the same object from the pattern and its row from the list view.
        mCurrentPattern.Conditions.Remove(item.Condition)
        lvConditions.Items.Remove(item)
    End Sub
#End Region

#Region "Element Management"

    Private Sub btnNewElement_Click(sender As Object, e As EventArgs) Handles btnNewElement.Click
        If (mCurrentPattern Is Nothing) Then
            Return
        End If
        Dim dialog As New frmPatternElement()
        ' The list comes from Init's choice by object type.
        dialog.Init(mValueList)
        If (dialog.ShowDialog() = DialogResult.OK) Then
            Dim el As New PatternElementInfo()
            dialog.Save(el)
            ' Positions are 0-based and contiguous, so Count is the next free slot: with positions
            ' 0, 1, 2 the new element gets 3.
            el.Position = mCurrentPattern.Elements.Count
            mCurrentPattern.Elements.Add(el)
            lvElements.Items.Add(New PatternElementItem(el)).Selected = True
        End If
    End Sub

    Private Sub btnEditElement_Click(sender As Object, e As EventArgs) Handles btnEditElement.Click
        If (lvElements.SelectedItems.Count = 0) Then
            Return
        End If
        Dim item As PatternElementItem = CType(lvElements.SelectedItems(0), PatternElementItem)
        Dim dialog As New frmPatternElement()
        dialog.Init(item.Element, mValueList)
        If (dialog.ShowDialog() = DialogResult.OK) Then
            dialog.Save(item.Element)
            item.RefreshData()
        End If
    End Sub

    Private Sub btnDeleteElement_Click(sender As Object, e As EventArgs) Handles btnDeleteElement.Click
        If (lvElements.SelectedItems.Count = 0) Then
            Return
        End If
        Dim item As PatternElementItem = CType(lvElements.SelectedItems(0), PatternElementItem)
        mCurrentPattern.Elements.Remove(item.Element)
        lvElements.Items.Remove(item)
        ' Renumbers in the current order to close the gap: removing position 1 from 0, 1, 2, 3
        ' leaves 0, 2, 3, which become 0, 1, 2.
        Dim pos As Integer = 0
        For Each el In mCurrentPattern.Elements.OrderBy(Function(pe) pe.Position).ToList()
            el.Position = pos
            pos += 1
        Next

        UpdatePosition()
    End Sub

    Private Sub btnElementUp_Click(sender As Object, e As EventArgs) Handles btnElementUp.Click
        If (lvElements.SelectedItems.Count = 0) Then
            Return
        End If
        Dim item As PatternElementItem = CType(lvElements.SelectedItems(0), PatternElementItem)
        ' Row index matches Position because the list view is filled in Position order.
        Dim idx = item.Index
        If (item.Element.Position <= 0) Then
            Return
        End If
        ' Swaps with the neighbour one place earlier: moving the element at 2 gives the neighbour
        ' position 2 and the element position 1.
        Dim el = mCurrentPattern.Elements.Where(Function(pe) pe.Position = item.Element.Position - 1).FirstOrDefault()
        If (el Is Nothing) Then
            Return
        End If
        el.Position = item.Element.Position
        item.Element.Position -= 1
        lvElements.Items.Remove(item)
        ' Moves the row up one place to match the new positions and keeps it selected.
        lvElements.Items.Insert(idx - 1, item)
        item.Selected = True

        UpdatePosition()
    End Sub

    Private Sub btnElementDown_Click(sender As Object, e As EventArgs) Handles btnElementDown.Click
        If (lvElements.SelectedItems.Count = 0) Then
            Return
        End If
        Dim item As PatternElementItem = CType(lvElements.SelectedItems(0), PatternElementItem)
        Dim idx = item.Index
        ' Highest position, for example 3 with four elements; an element already there cannot move
        ' down.
        Dim max As Integer = mCurrentPattern.Elements.Max(Function(pe) pe.Position)
        If (item.Element.Position >= max) Then
            Return
        End If
        ' Swaps with the neighbour one place later: moving the element at 1 gives the neighbour
        ' position 1 and the element position 2.
        Dim el = mCurrentPattern.Elements.Where(Function(pe) pe.Position = item.Element.Position + 1).FirstOrDefault()
        If (el IsNot Nothing) Then
            el.Position = item.Element.Position
            item.Element.Position += 1
        End If
        lvElements.Items.Remove(item)
        lvElements.Items.Insert(idx + 1, item)
        item.Selected = True

        UpdatePosition()
    End Sub

    Private Sub UpdatePosition()
        ' Items are enumerated as Object, so RefreshData is a late-bound call on each
        ' PatternElementItem. It redraws every row so the displayed positions match after a swap
        ' or a renumbering.
        For Each i In lvElements.Items
            i.RefreshData()
        Next
    End Sub
#End Region

#Region "Calculation Management"

    Private Sub btnNewCalculatedValue_Click(sender As Object, e As EventArgs) Handles btnNewCalculatedValue.Click
        If (mCurrentPattern Is Nothing) Then
            Return
        End If
        Dim dialog As New frmPatternCalculation()
        ' The new calculation is offered the same value list as the elements.
        dialog.Init(mValueList)
        If (dialog.ShowDialog() = DialogResult.OK) Then
            Dim calc As New PatternCalculationInfo()
            dialog.Save(calc)
            mCurrentPattern.Calculations.Add(calc)
            lvCalculatedValues.Items.Add(New PatternCalculationItem(calc)).Selected = True
        End If
    End Sub

    Private Sub btnEditCalculatedValue_Click(sender As Object, e As EventArgs) Handles btnEditCalculatedValue.Click
        If (lvCalculatedValues.SelectedItems.Count = 0) Then
            Return
        End If
        Dim item As PatternCalculationItem = CType(lvCalculatedValues.SelectedItems(0), PatternCalculationItem)
        Dim dialog As New frmPatternCalculation()
        dialog.Init(item.Calculation, mValueList)
        If (dialog.ShowDialog() = DialogResult.OK) Then
            ' The selected calculation object is changed in place; RefreshData updates its row
            ' text.
            dialog.Save(item.Calculation)
            item.RefreshData()
        End If
    End Sub

    Private Sub btnDeleteCalculatedValue_Click(sender As Object, e As EventArgs) Handles btnDeleteCalculatedValue.Click
        If (lvCalculatedValues.SelectedItems.Count = 0) Then
            Return
        End If
        Dim item As PatternCalculationItem = CType(lvCalculatedValues.SelectedItems(0), PatternCalculationItem)
        ' Removes the calculation from the pattern and its row from the list view.
        mCurrentPattern.Calculations.Remove(item.Calculation)
        lvCalculatedValues.Items.Remove(item)
    End Sub
#End Region

    Private Sub cmbPattern_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPattern.SelectedIndexChanged
        ' Every button works on this object, so changing the selection switches what gets edited
        ' and saved.
        mCurrentPattern = cmbPattern.SelectedItem
        txtEndMarker.Text = mCurrentPattern.EndMarker

        lvConditions.Items.Clear()
        lvConditions.Items.AddRange(mCurrentPattern.Conditions.Select(Function(c) New ConditionItem(c)).ToArray())
        lvElements.Items.Clear()
        ' Elements are sorted by Position, so row index equals position, which the move buttons
        ' rely on.
        lvElements.Items.AddRange(mCurrentPattern.Elements.OrderBy(Function(el) el.Position).Select(Function(el) New PatternElementItem(el)).ToArray())
        lvCalculatedValues.Items.Clear()
        lvCalculatedValues.Items.AddRange(mCurrentPattern.Calculations.Select(Function(c) New PatternCalculationItem(c)).ToArray())
    End Sub

End Class
