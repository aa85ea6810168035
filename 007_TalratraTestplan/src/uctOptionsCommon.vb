' Shows the common options page: Init copies values from the settings handler into checkboxes, a
' combo box of file property sources, two radio buttons and a path text box, and Save writes them
' back. Init must run before Save or ChangeAdminMode, because both use the handler that Init
' stores. The admin flag decides which controls are enabled and which values Save writes. Changing
' the settings path marks a restart as required and asks the parent options form to force it.
Imports System.IO
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Settings

''' <summary>
''' UserControl, welches die Optionen der Common-Einstellungen beinhaltet. (z. B. Ort der Common-Settings, ...)
''' </summary>
Public Class uctOptionsCommon
    Implements IOptionsControl

    ''' <summary>
    ''' Inventor-Application-Objekt
    ''' </summary>
    Private mInventorApplication As Inventor.Application

    ''' <summary>
    ''' Liste an verfügbaren Dateieigenschaften
    ''' </summary>
    Private mPropertyList As List(Of PropertySourceInfo)

    ''' <summary>
    ''' Pfad zu den Einstellungen der App
    ''' </summary>
    Private mSettingsPath As String

    ''' <summary>
    ''' Handler zu den App-Settings
    ''' </summary>
    Private mSettingsHandler As SettingsHandler

    ''' <summary>
    ''' Handler zu den Common-Settings
    ''' </summary>
    Private mCommonSettingsHandler As Common.Settings.SettingsHandler

    ''' <summary>
    ''' Starts as False, so Init disables the admin-only controls until ChangeAdminMode(True) is
    ''' called.
    ''' </summary>
    Private IsAdminModeActive As Boolean = False

    Private IsPasteModeActive As Boolean = False
    ''' <summary>
    ''' Holds the path as it was when paste mode started, so an invalid edit can be undone.
    ''' </summary>
    Private mCurrentSettingsPath As String

    ''' <summary>
    ''' Set only by Save when the path changes, and never reset here.
    ''' </summary>
    Private mRestartRequired As Boolean = False

    ''' <summary>
    ''' WICHTIG: property ist Interface-Implementierung (IOptionsControl)
    ''' </summary>
    Public Event SettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.SettingsChanged

    ''' <summary>
    ''' Init later uses the stored Inventor application to build the list of file property sources.
    ''' </summary>
    Public Sub New(InventorApplication As Inventor.Application)
        InitializeComponent()
        mInventorApplication = InventorApplication
    End Sub

    ''' <summary>
    ''' Initialisierung mit einem Settings-Handler
    ''' </summary>
    ''' <param name="CommonSettingsHandler">Handler zu den Settings</param>
    Public Sub Init(CommonSettingsHandler As ISettingsHandler) Implements IOptionsControl.Init
        mSettingsHandler = CommonSettingsHandler
        mCommonSettingsHandler = CommonSettingsHandler.GetCustomSettingsHandlerByName("CommonSettingsHandler")

        'Daten aus Settings-Handler laden
        mSettingsPath = mSettingsHandler.CommonSettingsPath
        ' mSettingsPath stays the baseline that Save compares the text box against to detect a
        ' path change.
        txtSettingsPath.Text = mSettingsPath
        chkSymbolActiveSheet.Checked = mSettingsHandler.SymbolsForActiveSheetOnly
        chkRefreshStampData.Checked = mSettingsHandler.RefreshStampData

        'ComboBox füllen
        mPropertyList = FilePropertyHandler.GetPropertySourceList(mInventorApplication)
        cmbFileProperties.Items.Clear()
        cmbFileProperties.Items.AddRange(mPropertyList.ToArray)

        chkDisableNumberChange.Checked = mSettingsHandler.DisableNumberChange
        If chkDisableNumberChange.Checked = True Then
            ' FirstOrDefault gives Nothing when no source has the stored key.
            cmbFileProperties.SelectedItem = mPropertyList.FirstOrDefault(Function(p) p.Key = mSettingsHandler.DisableNumberChangeProperty)
            txtPropertyValue.Text = mSettingsHandler.DisableNumberChangeValue
        End If

        ' Clears the option when no source could be selected, whether the option was off or the
        ' stored key is unknown; the CheckedChanged handler then updates the enabled states.
        If cmbFileProperties.SelectedItem Is Nothing Then
            chkDisableNumberChange.Checked = False
        End If

        rbSingleSelection.Checked = mSettingsHandler.DimensionSetSingleSelection
        rbMultiSelction.Checked = Not mSettingsHandler.DimensionSetSingleSelection
        ' The exclude flags are loaded only in multi selection mode; in single mode they stay
        ' unchecked.
        If rbMultiSelction.Checked = True Then
            chkExcludeOrigin.Checked = mSettingsHandler.DimensionSetExcludeOrigin
            chkExcludeReferenceDimension.Checked = mSettingsHandler.DimensionSetExcludeReference
        End If

        ' Runs after the values are loaded because the enabled state of the combo box and the
        ' value box depends on the number-change checkbox.
        Me.ChangeAdminMode(IsAdminModeActive)
    End Sub

    ''' <summary>
    ''' WICHTIG: property ist Interface-Implementierung (IOptionsControl)
    ''' </summary>
    Public ReadOnly Property DisplayName As String Implements IOptionsControl.DisplayName
        Get
            Return My.Resources.frmOptions_Navigation_Common
        End Get
    End Property

    ''' <summary>
    ''' WICHTIG: property ist Interface-Implementierung (IOptionsControl)
    ''' </summary>
    Public ReadOnly Property RestartRequired As Boolean Implements IOptionsControl.RestartRequired
        Get
            Return mRestartRequired
        End Get
    End Property

    ''' <summary>
    ''' Auswählen und Setzen des Einstellungspfads
    ''' </summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    Private Sub btnSelectFolder_Click(sender As Object, e As EventArgs) Handles btnSelectFolder.Click
        ' Opens at the current path; on OK, Save runs at once so a path change starts the restart
        ' handling immediately.
        Dim FolderDialog As New FolderBrowserDialog()
        FolderDialog.SelectedPath = txtSettingsPath.Text
        If FolderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtSettingsPath.Text = FolderDialog.SelectedPath
            Save()
        End If
    End Sub

    ''' <summary>
    ''' Speicherung der Eingaben
    ''' </summary>
    Public Sub Save() Implements IOptionsControl.Save
        ' Without admin mode, the admin-only values are not written and the stored ones stay as
        ' they were.
        If IsAdminModeActive = True Then
            mSettingsHandler.SymbolsForActiveSheetOnly = chkSymbolActiveSheet.Checked
            mSettingsHandler.DisableNumberChange = chkDisableNumberChange.Checked
            If chkDisableNumberChange.Checked = True Then
                ' The cast assumes an item is selected; Init and the CheckedChanged handler select
                ' one when the option is on.
                Dim Source As PropertySourceInfo = cmbFileProperties.SelectedItem
                mSettingsHandler.DisableNumberChangeProperty = Source.Key
                mSettingsHandler.DisableNumberChangeValue = txtPropertyValue.Text
            End If
        End If

        mSettingsHandler.RefreshStampData = chkRefreshStampData.Checked

        mSettingsHandler.DimensionSetSingleSelection = rbSingleSelection.Checked
        ' The exclude flags are written only in multi selection mode.
        If rbMultiSelction.Checked = True Then
            mSettingsHandler.DimensionSetExcludeOrigin = chkExcludeOrigin.Checked
            mSettingsHandler.DimensionSetExcludeReference = chkExcludeReferenceDimension.Checked
        End If

        ' Compares without regard to case, so changing "C:\Cfg" to "c:\cfg" is not treated as a
        ' change and needs no restart.
        If Not String.Equals(mSettingsPath, txtSettingsPath.Text, StringComparison.OrdinalIgnoreCase) Then
            mSettingsHandler.CommonSettingsPath = txtSettingsPath.Text
            ' Passes the old path and the new path, then moves the baseline so a second Save does
            ' not repeat the move.
            mSettingsHandler.UpdateCommonSettingsPath(mSettingsPath, mSettingsHandler.CommonSettingsPath)
            mSettingsPath = mSettingsHandler.CommonSettingsPath
            mRestartRequired = True
            ' Needs the control to be hosted in a frmOptions form.
            CType(Me.ParentForm, frmOptions).DoForceRestart()
        End If
    End Sub

    ''' <summary>
    ''' Berechtigungen setzen, um Einstellungen ändern zu können
    ''' </summary>
    ''' <param name="Enabled">Ist der AdminModus aktiv?</param>
    Public Sub ChangeAdminMode(Enabled As Boolean) Implements IOptionsControl.ChangeAdminMode
        IsAdminModeActive = (Enabled = True)

        chkSymbolActiveSheet.Enabled = Enabled
        chkDisableNumberChange.Enabled = Enabled
        ' The property source and its value can be edited only in admin mode while the
        ' number-change option is checked.
        cmbFileProperties.Enabled = (Enabled = True AndAlso chkDisableNumberChange.Checked = True)
        txtPropertyValue.Enabled = (Enabled = True AndAlso chkDisableNumberChange.Checked = True)

        ' These depend only on the selection mode, not on admin mode.
        chkExcludeOrigin.Enabled = rbMultiSelction.Checked
        chkExcludeReferenceDimension.Enabled = rbMultiSelction.Checked

    End Sub

    Private Sub btnActivatePaste_Click(sender As Object, e As EventArgs) Handles btnActivatePaste.Click
        ' The first click makes the path box editable and the second click locks and checks it
        ' again.
        IsPasteModeActive = Not IsPasteModeActive

        If IsPasteModeActive = True Then
            mCurrentSettingsPath = txtSettingsPath.Text
            btnActivatePaste.Image = My.Resources.Resources.tick_16
            txtSettingsPath.ReadOnly = False
        Else
            btnActivatePaste.Image = My.Resources.Resources.pencil_small
            txtSettingsPath.ReadOnly = True
            Dim IsPathValid As Boolean = True

            ' An empty or whitespace-only path is invalid; any other path must be an existing
            ' directory, or the path from before editing is restored after the error message.
            If txtSettingsPath.Text.Trim = "" Then
                IsPathValid = False
            Else
                IsPathValid = Directory.Exists(txtSettingsPath.Text)
            End If

            If Not IsPathValid Then
                MessageBox.Show(My.Resources.Resources.Msg_ErrorInvalidPath, My.Resources.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtSettingsPath.Text = mCurrentSettingsPath
            End If
        End If
    End Sub

    ''' <summary>
    ''' Updates the enabled states, and picks the first property source when the option is turned on
    ''' with nothing selected, so Save has a source to read.
    ''' </summary>
    Private Sub chkDisableNumberChange_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisableNumberChange.CheckedChanged
        ChangeAdminMode(IsAdminModeActive)
        If chkDisableNumberChange.Checked = True AndAlso cmbFileProperties.SelectedItem Is Nothing Then
            cmbFileProperties.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Choosing single selection clears both exclude checkboxes and updates their enabled state.
    ''' </summary>
    Private Sub rbSingleSelection_CheckedChanged(sender As Object, e As EventArgs) Handles rbSingleSelection.CheckedChanged
        ChangeAdminMode(IsAdminModeActive)
        If rbSingleSelection.Checked = True Then
            chkExcludeOrigin.Checked = False
            chkExcludeReferenceDimension.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Tells the host that this page saves on each change.
    ''' </summary>
    Public ReadOnly Property SaveOnChange As Boolean Implements IOptionsControl.SaveOnChange
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' This page has nothing to do when other pages report changes.
    ''' </summary>
    Public Sub NotifySettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.NotifySettingsChanged
    End Sub

    ''' <summary>
    ''' No work is needed when the page is shown.
    ''' </summary>
    Public Sub OnDisplayed() Implements IOptionsControl.OnDisplayed
    End Sub

End Class
