' Shows calculation definitions filtered by export type and lets an admin add, edit and delete
' them. Init takes two named custom handlers from the common settings handler and fills the export
' type combo. Selecting an entry there sets the current export type and rebuilds the list. The
' buttons change the shared Calculations collection and the list view directly. Those changes are
' written only when Save runs in admin mode, or when a test step property change forces a save and
' reload.
Imports Talratra.Testplan.Common.Export
Imports Talratra.Testplan.Common.Calculations
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common
Public Class uctOptionsCalculations : Implements IOptionsControl

    Public Event SettingsChanged(ByVal source As EnumOptionChangedSource) Implements IOptionsControl.SettingsChanged

    Private mCommonSettingsHandler As ISettingsHandler
    Private mCalculationSettings As Calculations.SettingsHandler
    Private mFormSettingsHandler As Forms.SettingsHandler

    Private IsAdminModeActive As Boolean = False
    Private mSelectedExportType As ExportTypeInfo

    Public Sub Init(ByVal SettingsHandler As ISettingsHandler) Implements IOptionsControl.Init

        mCommonSettingsHandler = SettingsHandler
        mCalculationSettings = mCommonSettingsHandler.GetCustomSettingsHandlerByName("CalculationsSettingsHandler")
        mFormSettingsHandler = mCommonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")

        cmbExportTypes.Items.Clear()
        cmbExportTypes.Items.AddRange(ExportTypeInfo.TypeList.ToArray)
        ' Setting SelectedIndex raises SelectedIndexChanged, which stores the selected type and
        ' fills the list; an empty TypeList makes this assignment throw.
        cmbExportTypes.SelectedIndex = 0

        ' Reapplies the stored admin flag so button states match the freshly filled list; on the
        ' first Init the flag is False, so every button starts disabled.
        ChangeAdminMode(IsAdminModeActive)

    End Sub

    Public ReadOnly Property DisplayName As String Implements IOptionsControl.DisplayName
        Get
            Return My.Resources.Options_Section_Calculations
        End Get
    End Property

    Public ReadOnly Property RestartRequired As Boolean Implements IOptionsControl.RestartRequired
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SaveOnChange As Boolean Implements IOptionsControl.SaveOnChange
        Get
            Return True
        End Get
    End Property

    Public Sub ChangeAdminMode(ByVal Enabled As Boolean) Implements IOptionsControl.ChangeAdminMode

        IsAdminModeActive = Enabled
        UpdateButtonStatus()

    End Sub

    Public Sub Save() Implements IOptionsControl.Save

        ' Outside admin mode nothing is written; otherwise the type list is reset and other pages
        ' are told through SettingsChanged with source Calculations.
        If IsAdminModeActive Then

            mCalculationSettings.Save()
            ExportTypeInfo.ResetTypeList()
            RaiseEvent SettingsChanged(EnumOptionChangedSource.Calculations)

        End If

    End Sub

    Public Sub NotifySettingsChanged(ByVal source As EnumOptionChangedSource) Implements IOptionsControl.NotifySettingsChanged

        ' Only a TestStepProperties change reacts here; pending edits are saved before
        ' ReloadSettings so they are not discarded, then Init rebuilds the combo and list; this
        ' save ignores admin mode.
        If New List(Of EnumOptionChangedSource) From {EnumOptionChangedSource.TestStepProperties}.Contains(source) Then

            mCalculationSettings.Save()
            mCalculationSettings.ReloadSettings()
            Init(mCommonSettingsHandler)

        End If

    End Sub

    Public Sub OnDisplayed() Implements IOptionsControl.OnDisplayed

    End Sub

    Private Sub UpdateButtonStatus()

        btnNewCalculation.Enabled = IsAdminModeActive
        ' Edit and delete need exactly one selection because their handlers act on
        ' SelectedItems(0).
        btnEditCalculation.Enabled = (IsAdminModeActive AndAlso lvCalculations.SelectedItems.Count = 1)
        btnDeleteCalculation.Enabled = (IsAdminModeActive AndAlso lvCalculations.SelectedItems.Count = 1)

    End Sub

    Private Sub cmbTestStepTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbExportTypes.SelectedIndexChanged

        mSelectedExportType = cmbExportTypes.SelectedItem

        UpdateCalculationList()

    End Sub

    Private Sub UpdateCalculationList()

        ' Matching uses reference identity, so a calculation is listed only when its ExportType is
        ' the same object as the selected combo entry.
        Dim list = mCalculationSettings.Calculations.Where(Function(c) c.ExportType Is mSelectedExportType).ToList
        lvCalculations.Items.Clear()
        list.ForEach(Sub(c) lvCalculations.Items.Add(New CalculationItem(c)))

    End Sub

    Private Sub btnNewCalculation_Click(sender As Object, e As EventArgs) Handles btnNewCalculation.Click

        Using frmCalc As New frmCalculation(mFormSettingsHandler)
            frmCalc.Init(mSelectedExportType)

            If frmCalc.ShowDialog = DialogResult.OK Then

                ' A new definition gets a fresh Guid and the current export type before the dialog
                ' writes its fields, and it is added to the list without refiltering.
                Dim calc As New CalculationDefinition
                calc.Id = Guid.NewGuid
                calc.ExportType = mSelectedExportType
                frmCalc.Save(calc)

                mCalculationSettings.Calculations.Add(calc)
                lvCalculations.Items.Add(New CalculationItem(calc))

            End If
        End Using

    End Sub

    Private Sub btnEditCalculation_Click(sender As Object, e As EventArgs) Handles btnEditCalculation.Click

        If lvCalculations.SelectedItems.Count = 0 Then Exit Sub

        ' The cast holds because the list view is only ever filled with CalculationItem objects.
        Dim listItem = DirectCast(lvCalculations.SelectedItems(0), CalculationItem)
        Dim calc As CalculationDefinition = listItem.Calculation

        Using frmCalc As New frmCalculation(mFormSettingsHandler)
            frmCalc.Init(calc)

            If frmCalc.ShowDialog = DialogResult.OK Then

                ' The dialog writes into the same object the settings collection holds, so only
                ' the list item's display needs refreshing.
                frmCalc.Save(calc)
                listItem.RefreshData()

            End If
        End Using

    End Sub

    Private Sub btnDeleteCalculation_Click(sender As Object, e As EventArgs) Handles btnDeleteCalculation.Click

        If lvCalculations.SelectedItems.Count = 0 Then Exit Sub

        Dim listItem = DirectCast(lvCalculations.SelectedItems(0), CalculationItem)

        If MessageBox.Show(My.Resources.Msg_DeleteCalculation, My.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            ' Removal affects both the collection and the list view and is persisted on the next
            ' Save.
            mCalculationSettings.Calculations.Remove(listItem.Calculation)
            lvCalculations.Items.Remove(listItem)

        End If

    End Sub

    Private Sub lvCalculations_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvCalculations.SelectedIndexChanged

        ' Changing the selection re-evaluates the edit and delete button states.
        UpdateButtonStatus()

    End Sub

End Class
End Namespace
