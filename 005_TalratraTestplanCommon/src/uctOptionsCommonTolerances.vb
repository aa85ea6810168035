' An options page for tolerance sets and tolerance classes. In admin mode it lets the user create,
' edit and delete both, and link sets to classes. Init takes two custom handlers from the common
' settings handler, fills the class and set lists, and then applies the admin flag, so it must run
' before any button is used. Each edit goes to the tolerance settings handler as soon as its
' dialog closes with OK. Button states come from the admin flag, the current selections and each
' item's BuildIn flag, and the associated-sets list is rebuilt from the selected class.
Imports Talratra.Testplan.Common.CommonTolerances
Namespace Talratra.Testplan.Common
Public Class uctOptionsCommonTolerances
    Implements IOptionsControl

    Private mCommonSettingsHandler As ISettingsHandler
    ''' <summary>
    ''' Supplies the class and set lists, and every save or delete made on this page goes through
    ''' it.
    ''' </summary>
    Private mCommonToleranceSettings As SettingsHandler
    ''' <summary>
    ''' Passed to each edit or select dialog; this control does not read it otherwise.
    ''' </summary>
    Private mFormSettingsHandler As Forms.SettingsHandler
    ''' <summary>
    ''' Admin mode starts off; ChangeAdminMode sets it to the value it is passed.
    ''' </summary>
    Private IsAdminModeActive As Boolean = False

    Public Event SettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.SettingsChanged

    ''' <summary>
    ''' Classes are filled before sets, and both before ChangeAdminMode, because the button logic
    ''' reads the selections in these lists.
    ''' </summary>
    Public Sub Init(CommonSettingsHandler As ISettingsHandler) Implements IOptionsControl.Init
        mCommonSettingsHandler = CommonSettingsHandler
        mCommonToleranceSettings = mCommonSettingsHandler.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler")
        mFormSettingsHandler = mCommonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")

        InitClasses()
        InitSets()
        ' Applies the current flag, which is False unless ChangeAdminMode ran earlier, so every
        ' button starts in its computed state.
        ChangeAdminMode(IsAdminModeActive)
    End Sub

    Private Sub InitSets()
        lvSets.Items.Clear()

        For Each set_ In mCommonToleranceSettings.CommonTolerancesSets
            lvSets.Items.Add(New SetItem(set_))
        Next
    End Sub

    Private Sub InitClasses()
        lvClasses.Items.Clear()

        For Each cls In mCommonToleranceSettings.CommonToleranceClasses
            lvClasses.Items.Add(New ClassItem(cls))
        Next
    End Sub

    ''' <summary>
    ''' Remove is enabled only with admin on, a selected class that is not built-in, and a selected
    ''' associated set. For example, with a built-in class selected it stays disabled whatever else
    ''' is chosen.
    ''' </summary>
    Private Sub EnableAssSetButtons()

        Dim lItem As ClassItem = Nothing
        If lvClasses.SelectedItems.Count > 0 Then
            lItem = lvClasses.SelectedItems(0)
        End If

        Dim lAssItem As SetItem = Nothing
        If lvAssSets.SelectedItems.Count > 0 Then
            lAssItem = lvAssSets.SelectedItems(0)
        End If

        btnRemoveSet.Enabled = (IsAdminModeActive AndAlso lItem IsNot Nothing AndAlso Not lItem.ClassInfo.BuildIn AndAlso lAssItem IsNot Nothing)
    End Sub

    Private Sub EnableSetButtons()
        Dim lItem As SetItem = Nothing
        If lvSets.SelectedItems.Count > 0 Then
            lItem = lvSets.SelectedItems(0)
        End If

        btnNewSet.Enabled = IsAdminModeActive
        ' Built-in sets stay read-only even in admin mode, while New depends only on the admin
        ' flag.
        btnEditSet.Enabled = (IsAdminModeActive AndAlso lItem IsNot Nothing AndAlso Not lItem.SetInfo.BuildIn)
        btnDeleteSet.Enabled = (IsAdminModeActive AndAlso lItem IsNot Nothing AndAlso Not lItem.SetInfo.BuildIn)
    End Sub

    Private Sub EnableClassButtons()
        Dim lItem As ClassItem = Nothing
        If lvClasses.SelectedItems.Count > 0 Then
            lItem = lvClasses.SelectedItems(0)
        End If

        btnNewClass.Enabled = IsAdminModeActive
        btnEditClass.Enabled = (IsAdminModeActive AndAlso lItem IsNot Nothing AndAlso Not lItem.ClassInfo.BuildIn)
        btnDeleteClass.Enabled = (IsAdminModeActive AndAlso lItem IsNot Nothing AndAlso Not lItem.ClassInfo.BuildIn)
        ' Linking a set is refused for built-in classes by the same rule as edit and delete.
        btnAddSet.Enabled = (IsAdminModeActive AndAlso lItem IsNot Nothing AndAlso Not lItem.ClassInfo.BuildIn)
        EnableAssSetButtons()
    End Sub

    ''' <summary>
    ''' The list is rebuilt from the selected class's Sets and is left empty when no class is
    ''' selected. The call to EnableClassButtons then also updates the Remove button.
    ''' </summary>
    Private Sub RefreshAssSetListView()
        lvAssSets.Items.Clear()
        If lvClasses.SelectedItems.Count > 0 Then
            Dim lclass As ClassInfo = CType(lvClasses.SelectedItems(0), ClassItem).ClassInfo
            For Each set_ In lclass.Sets
                lvAssSets.Items.Add(New SetItem(set_))
            Next
        End If
        EnableClassButtons()
    End Sub

    Private Sub lvClasses_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvClasses.SelectedIndexChanged
        RefreshAssSetListView()
    End Sub

    Private Sub btnNewSet_Click(sender As Object, e As EventArgs) Handles btnNewSet.Click
        Dim lDialog As New frmEditToleranceSet(mFormSettingsHandler)
        lDialog.Init()
        If lDialog.ShowDialog() = DialogResult.OK Then
            ' A new set gets -1 as its first constructor argument.
            Dim lNewSetInfo As New SetInfo(-1, lDialog.SetName, lDialog.DimensionClass, lDialog.Unit, lDialog.DefinitionType, lDialog.BuildIn)
            ' Only the rows list that matches the chosen definition type is filled from the
            ' dialog.
            Select Case lNewSetInfo.DefinitionType.Type
                Case EnumSetDefinitionType.TableBased
                    lNewSetInfo.TableRows.AddRange(lDialog.TableRows)
                Case EnumSetDefinitionType.PrecisionBased
                    lNewSetInfo.PrecisionRows.AddRange(lDialog.PrecisionRows)
            End Select

            mCommonToleranceSettings.SaveCommonToleranceSet(lNewSetInfo)

            Dim lNewItem As New SetItem(lNewSetInfo)
            lvSets.Items.Add(lNewItem)
            lNewItem.Selected = True
            lNewItem.EnsureVisible()
        End If
    End Sub

    Private Sub btnEditSet_Click(sender As Object, e As EventArgs) Handles btnEditSet.Click
        ' Reads the first selected item without a check; the button is enabled only while a
        ' non-built-in set is selected.
        Dim lItem As SetItem = lvSets.SelectedItems(0)
        Dim lSetInfo As SetInfo = lItem.SetInfo

        Dim lDialog As New frmEditToleranceSet(mFormSettingsHandler)
        lDialog.Init(lSetInfo)
        ' The BuildIn test repeats the button rule. Changes are written into the SetInfo held by
        ' the selected item before it is saved.
        If lDialog.ShowDialog = DialogResult.OK And lSetInfo.BuildIn = False Then
            lSetInfo.Name = lDialog.SetName
            lSetInfo.DimensionClass = lDialog.DimensionClass
            lSetInfo.DefinitionType = lDialog.DefinitionType
            lSetInfo.BuildIn = lDialog.BuildIn
            lSetInfo.Unit = lDialog.Unit
            ' Only the rows list of the new definition type is cleared and refilled; the other
            ' rows list is left as it was.
            Select Case lSetInfo.DefinitionType.Type
                Case EnumSetDefinitionType.TableBased
                    lSetInfo.TableRows.Clear()
                    lSetInfo.TableRows.AddRange(lDialog.TableRows)
                Case EnumSetDefinitionType.PrecisionBased
                    lSetInfo.PrecisionRows.Clear()
                    lSetInfo.PrecisionRows.AddRange(lDialog.PrecisionRows)
            End Select

            mCommonToleranceSettings.SaveCommonToleranceSet(lSetInfo)
            ' Replaces the row so it shows the set's new name, dimension class and definition type.
            Dim lIndex As Integer = lItem.Index
            lvSets.Items(lIndex) = New SetItem(lSetInfo)
            lvSets.Items(lIndex).Selected = True
        End If
    End Sub

    Private Sub lvSets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvSets.SelectedIndexChanged
        EnableSetButtons()
    End Sub

    Private Sub btnDeleteSet_Click(sender As Object, e As EventArgs) Handles btnDeleteSet.Click
        ' The resource text marks line breaks with "{\n}", which is replaced by a real newline
        ' here.
        If MessageBox.Show(My.Resources.Msg_DeleteToleranceSet.Replace("{\n}", vbNewLine), My.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

        Dim lItem As SetItem = lvSets.SelectedItems(0)
        Dim lSetInfo As SetInfo = lItem.SetInfo
        mCommonToleranceSettings.DeleteCommonToleranceSet(lSetInfo)
        lvSets.Items.Remove(lItem)
        EnableSetButtons()
        ' Rebuilds the associated-sets list from the selected class so it matches what the class
        ' now holds after the delete.
        RefreshAssSetListView()
    End Sub

    Private Sub btnNewClass_Click(sender As Object, e As EventArgs) Handles btnNewClass.Click
        Dim lDialog As New frmEditToleranceClass(mFormSettingsHandler)
        If lDialog.ShowDialog() = DialogResult.OK Then
            ' New classes are always created as not built-in, with -1 as the first constructor
            ' argument.
            Dim lNewClassInfo = New ClassInfo(-1, lDialog.ClassName, False)
            mCommonToleranceSettings.SaveCommonToleranceClass(lNewClassInfo)

            Dim lNewItem As New ClassItem(lNewClassInfo)
            lvClasses.Items.Add(lNewItem)
            lNewItem.Selected = True
            lNewItem.EnsureVisible()
        End If
    End Sub

    Private Sub btnEditClass_Click(sender As Object, e As EventArgs) Handles btnEditClass.Click
        Dim lItem As ClassItem = lvClasses.SelectedItems(0)
        Dim lClassInfo As ClassInfo = lItem.ClassInfo
        Dim lDialog As New frmEditToleranceClass(mFormSettingsHandler)
        ' The dialog opens with the class's current name filled in.
        lDialog.Init(lClassInfo.Name)
        If lDialog.ShowDialog = DialogResult.OK Then
            ' For a built-in class, OK closes the dialog without saving anything.
            If lClassInfo.BuildIn Then Exit Sub
            lClassInfo.Name = lDialog.ClassName
            mCommonToleranceSettings.SaveCommonToleranceClass(lClassInfo)
            ' The class row is refreshed in place, whereas an edited set row is replaced with a
            ' new item.
            lItem.Refresh()
        End If
    End Sub

    Private Sub btnDeleteClass_Click(sender As Object, e As EventArgs) Handles btnDeleteClass.Click
        If MessageBox.Show(My.Resources.Msg_DeleteToleranceClass, My.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

        Dim lItem As ClassItem = lvClasses.SelectedItems(0)
        Dim lClassInfo As ClassInfo = lItem.ClassInfo
        mCommonToleranceSettings.DeleteCommonToleranceClass(lClassInfo)
        lvClasses.Items.Remove(lItem)
        ' Recomputes the class buttons, and through them the Remove button, after the selected row
        ' is gone.
        EnableClassButtons()
    End Sub

    Private Sub btnAddSet_Click(sender As Object, e As EventArgs) Handles btnAddSet.Click
        Dim lClassInfo As ClassInfo = CType(lvClasses.SelectedItems(0), ClassItem).ClassInfo
        Dim lDialog As New frmSelectToleranceSet(mFormSettingsHandler)
        ' The dialog receives both the full set list and the sets already linked to this class.
        lDialog.Init(mCommonToleranceSettings.CommonTolerancesSets, lClassInfo.Sets)
        If lDialog.ShowDialog() = DialogResult.OK Then
            ' The whole class is saved after the set is appended, and the linked list gets one row
            ' added instead of being rebuilt.
            lClassInfo.Sets.Add(lDialog.SelectedSet)
            mCommonToleranceSettings.SaveCommonToleranceClass(lClassInfo)
            lvAssSets.Items.Add(New SetItem(lDialog.SelectedSet))
        End If
    End Sub

    Private Sub btnRemoveSet_Click(sender As Object, e As EventArgs) Handles btnRemoveSet.Click
        Dim lItem As SetItem = lvAssSets.SelectedItems(0)
        Dim lsetInfo As SetInfo = lItem.SetInfo
        Dim lClassInfo As ClassInfo = CType(lvClasses.SelectedItems(0), ClassItem).ClassInfo

        ' Selections are read before asking; on No nothing is changed.
        If MessageBox.Show("Do you really want to delete the selected relation?", My.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        ' Only the link is removed; the set itself stays in the set list and in the settings.
        lClassInfo.Sets.Remove(lsetInfo)
        mCommonToleranceSettings.SaveCommonToleranceClass(lClassInfo)
        lvAssSets.Items.Remove(lItem)
        EnableAssSetButtons()
    End Sub

    Private Sub lvAssSets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvAssSets.SelectedIndexChanged
        EnableAssSetButtons()
    End Sub

#Region "Options Control interface implementation"
    Public ReadOnly Property DisplayName As String Implements IOptionsControl.DisplayName
        Get
            ' Title of this page, taken from the resources.
            Return My.Resources.Options_Section_CommonTolerances
        End Get
    End Property

    Public ReadOnly Property RestartRequired As Boolean Implements IOptionsControl.RestartRequired
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SaveOnChange As Boolean Implements IOptionsControl.SaveOnChange
        Get
            ' Each change is already saved by the button handlers, which is why Save below has
            ' nothing to write.
            Return False
        End Get
    End Property

    Public Sub NotifySettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.NotifySettingsChanged
        'nothing to do
    End Sub

    Public Sub Save() Implements IOptionsControl.Save
    End Sub

    Public Sub ChangeAdminMode(Enabled As Boolean) Implements IOptionsControl.ChangeAdminMode
        ' The new flag is stored first, because EnableSetButtons and EnableClassButtons both read
        ' it.
        IsAdminModeActive = Enabled
        EnableSetButtons()
        ' Also updates the Remove button, since EnableClassButtons calls EnableAssSetButtons.
        EnableClassButtons()
    End Sub

    Public Sub OnDisplayed() Implements IOptionsControl.OnDisplayed

    End Sub

#End Region
End Class
End Namespace
