' Provides the export page of an options dialog: it loads export settings into check boxes, radio
' buttons and text fields, lets admin mode unlock them, and writes them back on Save. Most values
' come from the handler passed to Init, while the chamfer and hole pattern modes and the list of
' export properties go through the shared handler returned by SettingsHandler.GetHandler. The host
' calls Init first; OnDisplayed then loads the available property sources and fills the list view.
' Add, Edit and Delete change the shared export property list in memory at once, and Save persists
' it only in admin mode.
Imports Talratra.Testplan.Common
Imports Norverio.Common

Public Class uctOptionsExport
    Implements IOptionsControl

    Public Sub New(ByVal InventorApplication As Inventor.Application)
        InitializeComponent()

        mInventorApplication = InventorApplication
    End Sub

    Private mInventorApplication As Inventor.Application
    ''' <summary>
    ''' Starts empty and is replaced by OnDisplayed; its Used flags are recomputed by
    ''' UpdatePropertyList before each property dialog.
    ''' </summary>
    Private mPropertyList As List(Of PropertySourceInfo) = New List(Of PropertySourceInfo)
    Private mSettingsHandler As SettingsHandler
    ''' <summary>
    ''' Starts False and changes only in ChangeAdminMode; it gates Save, every button and every
    ''' input control.
    ''' </summary>
    Private IsAdminModeActive As Boolean = False

#Region "Interface IOptionsControl"
    Public Sub Init(SettingsHandler As ISettingsHandler) Implements IOptionsControl.Init
        mSettingsHandler = SettingsHandler

        chkExportFolder.Checked = mSettingsHandler.ExportUseDrawingFileFolder
        chkIncludeHeader.Checked = mSettingsHandler.ExportIncludeHeader
        txtChamferPattern.Text = mSettingsHandler.ExportChamferPattern
        txtMultiValueSeparator.Text = mSettingsHandler.ExportMultiValueSeparator
        chkUpdateProjectParameter.Checked = mSettingsHandler.UpdateProjectParameter
        rdbUseTolerancePrecision.Checked = mSettingsHandler.ExportUseTolerancePrecision
        ' Two radio buttons mirror one flag; Save stores only the tolerance flag, so unit
        ' precision is implied whenever that button is unchecked.
        rdbUseUnitPrecision.Checked = Not mSettingsHandler.ExportUseTolerancePrecision

        ' Pattern modes are read from the shared handler, not from mSettingsHandler; a mode other
        ' than Automatic or Expert leaves both buttons of its pair as they were.
        With Talratra.Testplan.SettingsHandler.GetHandler
            Select Case .ChamferPatternMode
                Case EnumPatternMode.Automatic
                    rdbChamferAutomatic.Checked = True
                Case EnumPatternMode.Expert
                    rdbChamferExpert.Checked = True
            End Select

            Select Case .HolePatternMode
                Case EnumPatternMode.Automatic
                    rdbThreadAutomatic.Checked = True
                Case EnumPatternMode.Expert
                    rdbThreadExpert.Checked = True
            End Select
        End With

        ' Reapplies the current admin state, False on a fresh control, so every field stays locked
        ' until the host calls ChangeAdminMode(True).
        ChangeAdminMode(IsAdminModeActive)
    End Sub

    Public ReadOnly Property DisplayName As String Implements IOptionsControl.DisplayName
        Get
            Return My.Resources.frmOptions_Navigation_Export
        End Get
    End Property

    Public ReadOnly Property RestartRequired As Boolean Implements IOptionsControl.RestartRequired
        Get
            Return False
        End Get
    End Property

    Public Sub Save() Implements IOptionsControl.Save
        ' Outside admin mode nothing is written and edits in the fields are lost.
        ' SaveExportPropertySettings, which persists the Add, Edit and Delete changes, is also
        ' only reached here.
        If IsAdminModeActive Then
            mSettingsHandler.ExportUseDrawingFileFolder = chkExportFolder.Checked
            mSettingsHandler.ExportIncludeHeader = chkIncludeHeader.Checked
            mSettingsHandler.UpdateProjectParameter = chkUpdateProjectParameter.Checked
            mSettingsHandler.ExportChamferPattern = txtChamferPattern.Text
            mSettingsHandler.ExportMultiValueSeparator = txtMultiValueSeparator.Text
            mSettingsHandler.ExportUseTolerancePrecision = rdbUseTolerancePrecision.Checked

            ' Any state where Automatic is not checked, including neither button checked, is
            ' stored as Expert.
            If rdbChamferAutomatic.Checked Then
                Talratra.Testplan.SettingsHandler.GetHandler().ChamferPatternMode = EnumPatternMode.Automatic
            Else
                Talratra.Testplan.SettingsHandler.GetHandler().ChamferPatternMode = EnumPatternMode.Expert
            End If

            If rdbThreadAutomatic.Checked Then
                Talratra.Testplan.SettingsHandler.GetHandler().HolePatternMode = EnumPatternMode.Automatic
            Else
                Talratra.Testplan.SettingsHandler.GetHandler().HolePatternMode = EnumPatternMode.Expert
            End If

            Talratra.Testplan.SettingsHandler.GetHandler.SaveExportPropertySettings()
        End If
    End Sub

    Public Sub OnDisplayed() Implements IOptionsControl.OnDisplayed
        ' Sources are reloaded each time the page is shown. EnableButtons is not rerun here, so
        ' the Add button keeps the state computed against the previous list until the selection or
        ' admin mode changes.
        mPropertyList = FilePropertyHandler.GetPropertySourceList(mInventorApplication)
        RefreshPropertyList()
    End Sub
#End Region

#Region "Control Event Handlers"
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' Refreshes the Used flags so that both checks below and frmProperty see the current
        ' usage.
        UpdatePropertyList()

        If mPropertyList.Count = 0 Then
            MessageBox.Show(My.Resources.Msg_ExportPropertiesNoFile, My.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        ElseIf (From s In mPropertyList Where Not s.Used).Count = 0 Then
            MessageBox.Show(My.Resources.Msg_ExportPropertiesAllUsed, My.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim frm As frmProperty = New frmProperty()
        frm.Init(mPropertyList, SettingsHandler.GetHandler().ExportProperties)

        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim exportProperty = frm.ExportProperty

            ' The new property joins the shared list and the view immediately; only writing it to
            ' storage waits for Save.
            SettingsHandler.GetHandler().ExportProperties.Add(exportProperty)

            lvProperties.Items.Add(New ExportPropertyItem(exportProperty))
        End If
    End Sub

    Private Sub UpdatePropertyList()
        Dim exportProperties As List(Of ExportPropertyInfo) = SettingsHandler.GetHandler().ExportProperties

        For Each prop In mPropertyList
            ' Used is True only when exactly one export property has this key. Zero matches gives
            ' False, and so does a key that appears twice.
            prop.Used = exportProperties.Where(Function(s) s.Key = prop.Key).Count = 1
        Next
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If lvProperties.SelectedItems.Count > 0 Then
            UpdatePropertyList()

            ' Only the first selected row is edited, even when several are selected.
            Dim item As ExportPropertyItem = lvProperties.SelectedItems.Item(0)
            Dim frm As frmProperty = New frmProperty()
            frm.Init(mPropertyList, SettingsHandler.GetHandler().ExportProperties, item.ExportProperty)

            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim exportProperty = frm.ExportProperty

                ' Only the row's display is rebuilt from its ExportProperty; the shared list is
                ' not touched here.
                item.RefreshItem()
            End If
        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If lvProperties.SelectedItems.Count > 0 Then
            If MessageBox.Show(My.Resources.Msg_DeleteProperty,
                                My.Resources.Msg_TitleQuestion,
                                MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim item As ExportPropertyItem = lvProperties.SelectedItems.Item(0)

                ' Removes the row from the view and its object from the shared list. List.Remove
                ' matches by Equals, removing the first equal entry only.
                lvProperties.Items.Remove(item)
                SettingsHandler.GetHandler().ExportProperties.Remove(item.ExportProperty)
            End If
        End If
    End Sub

    Private Sub RefreshPropertyList()
        Dim list As List(Of ExportPropertyInfo) = SettingsHandler.GetHandler().ExportProperties

        ' Clearing first keeps repeated calls from OnDisplayed from adding duplicate rows.
        lvProperties.Items.Clear()

        For Each prop As ExportPropertyInfo In list
            lvProperties.Items.Add(New ExportPropertyItem(prop))
        Next
    End Sub

    Private Sub lvProperties_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvProperties.SelectedIndexChanged
        EnableButtons()
    End Sub

    Private Sub EnableButtons()
        ' And evaluates both sides. Add needs admin mode and at least one property source; Delete
        ' and Edit need admin mode and a selected row.
        btnAdd.Enabled = IsAdminModeActive And mPropertyList.Count > 0
        btnDelete.Enabled = IsAdminModeActive And lvProperties.SelectedItems.Count > 0
        btnEdit.Enabled = IsAdminModeActive And lvProperties.SelectedItems.Count > 0

        btnDefineChamferPattern.Enabled = IsAdminModeActive
        btnDefineThreatPattern.Enabled = IsAdminModeActive
    End Sub

    Private Sub txtMultiValueSeparator_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMultiValueSeparator.KeyPress
        Dim key = Asc(e.KeyChar)

        '; darf nicht eingegeben werden, da das Zeichen nicht von Excel verarbeitet werden kann
        If key = 59 Then
            e.Handled = True
        End If
    End Sub

    Private Sub rdbChamferExpert_CheckedChanged(sender As Object, e As EventArgs) Handles rdbChamferExpert.CheckedChanged
        ' Keeps the pair mutually exclusive. Setting the partner raises its CheckedChanged, which
        ' assigns this button the value it already has; CheckedChanged fires only on a real
        ' change, so the exchange stops after one round.
        rdbChamferAutomatic.Checked = Not rdbChamferExpert.Checked
    End Sub

    Private Sub rdbChamferAutomatic_CheckedChanged(sender As Object, e As EventArgs) Handles rdbChamferAutomatic.CheckedChanged
        rdbChamferExpert.Checked = Not rdbChamferAutomatic.Checked
        txtChamferPattern.Enabled = True
    End Sub

    Private Sub rdbThreadExpert_CheckedChanged(sender As Object, e As EventArgs) Handles rdbThreadExpert.CheckedChanged
        rdbThreadAutomatic.Checked = Not rdbThreadExpert.Checked
    End Sub

    Private Sub rdbThreadAutomatic_CheckedChanged(sender As Object, e As EventArgs) Handles rdbThreadAutomatic.CheckedChanged
        rdbThreadExpert.Checked = Not rdbThreadAutomatic.Checked
    End Sub

    Private Sub rdbChamferExpert_Click(sender As Object, e As EventArgs) Handles rdbChamferExpert.Click
        ' Each Click flips the button's own Checked value, and the CheckedChanged handlers then
        ' set the partner to the opposite. The same pattern applies to the three handlers below.
        rdbChamferExpert.Checked = Not rdbChamferExpert.Checked
    End Sub

    Private Sub rdbChamferAutomatic_Click(sender As Object, e As EventArgs) Handles rdbChamferAutomatic.Click
        rdbChamferAutomatic.Checked = Not rdbChamferAutomatic.Checked
    End Sub

    Private Sub rdbThreadExpert_Click(sender As Object, e As EventArgs) Handles rdbThreadExpert.Click
        rdbThreadExpert.Checked = Not rdbThreadExpert.Checked
    End Sub

    Private Sub rdbThreadAutomatic_Click(sender As Object, e As EventArgs) Handles rdbThreadAutomatic.Click
        rdbThreadAutomatic.Checked = Not rdbThreadAutomatic.Checked
    End Sub

    Private Sub btnDefineChamferPattern_Click(sender As Object, e As EventArgs) Handles btnDefineChamferPattern.Click
        ShowPatternEditor(EnumObjectType.ChamferNote)
    End Sub

    Private Sub btnDefineThreatPattern_Click(sender As Object, e As EventArgs) Handles btnDefineThreatPattern.Click
        ShowPatternEditor(EnumObjectType.HoleThreadNote)
    End Sub

    Private Sub ShowPatternEditor(ObjectType As EnumObjectType)
        Dim frmPatternEditor As New frmExportPatternEditor

        frmPatternEditor.Init(ObjectType)
        ' Opens modally. The dialog result is not examined here.
        frmPatternEditor.ShowDialog()
    End Sub
#End Region

    Public Sub ChangeAdminMode(Enabled As Boolean) Implements IOptionsControl.ChangeAdminMode
        IsAdminModeActive = Enabled

        ' EnableButtons reads IsAdminModeActive, so the field must be assigned before this call.
        EnableButtons()

        chkExportFolder.Enabled = IsAdminModeActive
        chkIncludeHeader.Enabled = IsAdminModeActive
        chkUpdateProjectParameter.Enabled = IsAdminModeActive
        txtMultiValueSeparator.ReadOnly = Not IsAdminModeActive
        rdbUseTolerancePrecision.Enabled = IsAdminModeActive
        rdbUseUnitPrecision.Enabled = IsAdminModeActive
        rdbChamferAutomatic.Enabled = IsAdminModeActive
        rdbChamferExpert.Enabled = IsAdminModeActive
        rdbThreadAutomatic.Enabled = IsAdminModeActive
        rdbThreadExpert.Enabled = IsAdminModeActive
        txtChamferPattern.ReadOnly = Not IsAdminModeActive
    End Sub

    Public ReadOnly Property SaveOnChange As Boolean Implements IOptionsControl.SaveOnChange
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Takes no action for any source.
    ''' </summary>
    Public Sub NotifySettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.NotifySettingsChanged

    End Sub

    Public Event SettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.SettingsChanged
End Class
