' Lets the user view and edit how test step type values and project parameters map to JALNENOR
' values. Init takes three typed handlers from the common settings handler by name, fills the type
' combo, whose selection rebuilds lvMapping, and fills lvParameterMapping from the project
' parameters. The edit and delete buttons are enabled only in admin mode with a row selected.
' Edits and deletions write into the Mapping object of the selected row. Save persists only in
' admin mode, while NotifySettingsChanged saves, reloads and re-runs Init when test step
' properties or calculations change.
Imports Talratra.Testplan.Common.JALNENOR
Imports Talratra.Testplan.Common.Export
Imports Talratra.Testplan.Common.Export.JALNENOR
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Common.Project

Namespace Talratra.Testplan.Common
Public Class uctOptionsJALNENORMapping
    Implements IOptionsControl

    ''' <summary>
    ''' These are set only by Init, by name lookup and cast, so Init must run before any handler or
    ''' button event uses them.
    ''' </summary>
    Private mCommonSettingsHandler As ISettingsHandler
    Private mJALNENORExportSettingsHandler As Export.JALNENOR.SettingsHandler
    Private mFormSettingsHandler As Forms.SettingsHandler
    Private mProjectSettingsHandler As Project.SettingsHandler

    Public Event SettingsChanged As IOptionsControl.SettingsChangedEventHandler Implements IOptionsControl.SettingsChanged

    ''' <summary>
    ''' Starts False, so a fresh control shows no enabled edit or delete buttons until
    ''' ChangeAdminMode(True) is called.
    ''' </summary>
    Private IsAdminModeActive As Boolean = False

    ''' <summary>
    ''' NotifySettingsChanged can run this again, so both lists are cleared before refilling to
    ''' avoid duplicate rows.
    ''' </summary>
    Public Sub Init(SettingsHandler As ISettingsHandler) Implements IOptionsControl.Init
        mCommonSettingsHandler = SettingsHandler
        mJALNENORExportSettingsHandler = CType(mCommonSettingsHandler.GetCustomSettingsHandlerByName("JALNENORExportSettingsHandler"), Export.JALNENOR.SettingsHandler)
        mFormSettingsHandler = CType(mCommonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler"), Forms.SettingsHandler)
        mProjectSettingsHandler = CType(mCommonSettingsHandler.GetCustomSettingsHandlerByName("ProjectSettingsHandler"), Project.SettingsHandler)

        ' Clearing the items resets the selection to -1, so the SelectedIndexChanged handler
        ' clears lvMapping and returns early. Setting index 0 afterwards then always counts as a
        ' change and triggers the refill.
        cmbTestStepTypes.Items.Clear()
        cmbTestStepTypes.Items.AddRange(ExportTypeInfo.TypeList.ToArray())
        ' Setting the index raises SelectedIndexChanged, which fills lvMapping using
        ' mJALNENORExportSettingsHandler, so the handlers must be fetched first. TypeList must not be
        ' empty, or setting index 0 throws.
        cmbTestStepTypes.SelectedIndex = 0

        ' Re-applies the stored flag so that the button states match the current lists.
        ChangeAdminMode(IsAdminModeActive)


        lvParameterMapping.Items.Clear()

        ' Only parameters whose SourceType key is -1 get a row, each backed by the mapping the
        ' export handler returns for it.
        Dim parameterList = From p In mProjectSettingsHandler.ParameterDefinitionList Where p.SourceType.Key = -1

        Dim mappingEntryList As New List(Of JALNENORParameterMappingItem)
        For Each parameter In parameterList
            Dim parameterMapping As Export.JALNENOR.ParameterMappingInfo = mJALNENORExportSettingsHandler.GetParameterMappingByParameter(parameter)
            Dim mappingEntry As New JALNENORParameterMappingItem(parameterMapping)
            mappingEntryList.Add(mappingEntry)
        Next
        lvParameterMapping.Items.AddRange(mappingEntryList.ToArray)
    End Sub

    Public ReadOnly Property DisplayName As String Implements IOptionsControl.DisplayName
        Get
            Return My.Resources.Options_Section_ExportJALNENORMapping
        End Get
    End Property

    Public ReadOnly Property RestartRequired As Boolean Implements IOptionsControl.RestartRequired
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The flag also controls whether Save writes anything.
    ''' </summary>
    Public Sub ChangeAdminMode(Enabled As Boolean) Implements IOptionsControl.ChangeAdminMode
        IsAdminModeActive = Enabled
        UpdateButtonStatus()
    End Sub

    ''' <summary>
    ''' Outside admin mode nothing is written here, even though SaveOnChange is True.
    ''' </summary>
    Public Sub Save() Implements IOptionsControl.Save
        If IsAdminModeActive Then
            mJALNENORExportSettingsHandler.Save()
        End If
    End Sub

    Public Sub OnDisplayed() Implements IOptionsControl.OnDisplayed

    End Sub

    ''' <summary>
    ''' Each button pair depends on its own list's selection and on admin mode. For example, with
    ''' admin on, one row selected in lvMapping and none in lvParameterMapping, only the edit and
    ''' delete mapping buttons are enabled.
    ''' </summary>
    Private Sub UpdateButtonStatus()
        Dim enableButtons = lvMapping.SelectedItems.Count > 0
        btnEditMapping.Enabled = If(IsAdminModeActive, enableButtons, False)
        btnDeleteMapping.Enabled = If(IsAdminModeActive, enableButtons, False)

        enableButtons = lvParameterMapping.SelectedItems.Count > 0
        btnEditParameterMapping.Enabled = If(IsAdminModeActive, enableButtons, False)
        btnDeleteParameterMapping.Enabled = If(IsAdminModeActive, enableButtons, False)

    End Sub


    Private Sub lvMapping_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvMapping.SelectedIndexChanged
        UpdateButtonStatus()
    End Sub

    Private Sub lvParameterMapping_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvParameterMapping.SelectedIndexChanged
        UpdateButtonStatus()
    End Sub
    ''' <summary>
    ''' Runs for every selection change, including the reset during Init. It builds one row per
    ''' value of the chosen type from the export handler's mapping.
    ''' </summary>
    Private Sub cmbTestStepTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTestStepTypes.SelectedIndexChanged
        lvMapping.Items.Clear()

        If cmbTestStepTypes.SelectedItem Is Nothing Then Return

        Dim selectedType As ExportTypeInfo = CType(cmbTestStepTypes.SelectedItem, ExportTypeInfo)

        Dim mappingEntryList As New List(Of JALNENORMappingItem)
        For Each value In selectedType.Values
            Dim mapping As Export.JALNENOR.MappingInfo = mJALNENORExportSettingsHandler.GetMappingByValue(value)
            Dim mappingEntry As New JALNENORMappingItem(mapping)
            mappingEntryList.Add(mappingEntry)
        Next
        lvMapping.Items.AddRange(mappingEntryList.ToArray)

    End Sub

    ''' <summary>
    ''' The offered values are all characteristic values minus those already used by any row in
    ''' lvMapping, including the selected row. For example, all {A,B,C}, another row uses A and the
    ''' selected row uses B, so the dialog gets {C}. Only rows of the current type are listed, so
    ''' values used under other types stay available.
    ''' </summary>
    Private Sub btnEditMapping_Click(sender As Object, e As EventArgs) Handles btnEditMapping.Click
        If lvMapping.SelectedItems.Count > 0 Then
            Dim selectedEntry = CType(lvMapping.SelectedItems(0), JALNENORMappingItem)
            Dim allValueInfos As New List(Of ValueInfo)
            allValueInfos = ValueInfo.CharacteristicValues

            Dim usedValueInfos As New List(Of ValueInfo)
            For Each entry As JALNENORMappingItem In lvMapping.Items
                If entry.Mapping.JALNENORValues.Count > 0 Then
                    usedValueInfos.AddRange(entry.Mapping.JALNENORValues)
                End If
            Next

            Dim availableValueInfos As List(Of ValueInfo) = allValueInfos.Except(usedValueInfos).ToList

            Using frm As New frmJALNENORMapping(mFormSettingsHandler)
                frm.Init(selectedEntry.Mapping, availableValueInfos)
                ' The dialog writes into the mapping only on OK, and RefreshData then updates the
                ' row's display.
                If frm.ShowDialog = DialogResult.OK Then
                    frm.Save(selectedEntry.Mapping)
                    selectedEntry.RefreshData()
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Clears the selected row's values but keeps the row. This relies on the button being enabled
    ''' only while a row is selected, since SelectedItems(0) needs one.
    ''' </summary>
    Private Sub btnDeleteMapping_Click(sender As Object, e As EventArgs) Handles btnDeleteMapping.Click
        Dim selectedEntry = CType(lvMapping.SelectedItems(0), JALNENORMappingItem)
        selectedEntry.Mapping.JALNENORValues.Clear()
        selectedEntry.RefreshData()
    End Sub

    Public ReadOnly Property SaveOnChange As Boolean Implements IOptionsControl.SaveOnChange
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Saves before reloading so edits made here survive the reload, and this save is not gated by
    ''' admin mode. Init then rebuilds both lists from the reloaded settings.
    ''' </summary>
    Public Sub NotifySettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.NotifySettingsChanged
        Dim sourceList As New List(Of EnumOptionChangedSource) From {
            EnumOptionChangedSource.TestStepProperties,
            EnumOptionChangedSource.Calculations
        }

        If sourceList.Contains(source) Then
            mJALNENORExportSettingsHandler.Save()
            mJALNENORExportSettingsHandler.ReloadSettings()
            Init(mCommonSettingsHandler)
        End If


    End Sub

    ''' <summary>
    ''' Count is used as a Boolean, so any nonzero count passes. The same exclusion as in
    ''' btnEditMapping_Click applies, but to document values and parameter rows.
    ''' </summary>
    Private Sub btnEditParameterMapping_Click(sender As Object, e As EventArgs) Handles btnEditParameterMapping.Click
        If lvParameterMapping.SelectedItems.Count Then
            Dim selectedEntry = CType(lvParameterMapping.SelectedItems(0), JALNENORParameterMappingItem)
            Dim allValueInfos As New List(Of ValueInfo)
            allValueInfos = ValueInfo.DocumentValues

            Dim usedValueInfos As New List(Of ValueInfo)
            For Each entry As JALNENORParameterMappingItem In lvParameterMapping.Items
                If entry.Mapping.JALNENORValues.Count > 0 Then
                    usedValueInfos.AddRange(entry.Mapping.JALNENORValues)
                End If
            Next

            Dim availableValueInfos As List(Of ValueInfo) = allValueInfos.Except(usedValueInfos).ToList

            Using frm As New frmJALNENORParameterMapping(mFormSettingsHandler)
                frm.Init(selectedEntry.Mapping, availableValueInfos)
                If frm.ShowDialog = DialogResult.OK Then
                    frm.Save(selectedEntry.Mapping)
                    selectedEntry.RefreshData()
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Only the values are cleared; the parameter row stays and shows its now empty mapping.
    ''' </summary>
    Private Sub btnDeleteParameterMapping_Click(sender As Object, e As EventArgs) Handles btnDeleteParameterMapping.Click
        If lvParameterMapping.SelectedItems.Count Then
            Dim selectedEntry = CType(lvParameterMapping.SelectedItems(0), JALNENORParameterMappingItem)
            selectedEntry.Mapping.JALNENORValues.Clear()
            selectedEntry.RefreshData()
        End If
    End Sub
End Class
End Namespace
