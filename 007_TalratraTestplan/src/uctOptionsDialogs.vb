' Presents a group of filter and warning settings as checkboxes and keeps them in step with a
' settings handler. OnDisplayed copies each handler value into its checkbox, and Save writes each
' checkbox back to the same property. Init must run first, because both of these use the stored
' handler. ChangeAdminMode decides whether the upgrade warning checkbox can be edited.
Imports Talratra.Testplan.Common

Public Class uctOptionsDialogs
    Implements IOptionsControl

    Private mSettingsHandler As SettingsHandler
    ''' <summary>
    ''' Written only by ChangeAdminMode and read only there, to enable or disable the upgrade
    ''' warning checkbox.
    ''' </summary>
    Private IsAdminModeActive As Boolean = False

    ''' <summary>
    ''' The handler is kept for later OnDisplayed and Save calls, so calling either before Init
    ''' fails on an empty field.
    ''' </summary>
    Public Sub Init(ByVal SettingsHandler As ISettingsHandler) Implements IOptionsControl.Init
        mSettingsHandler = SettingsHandler
    End Sub

    Public ReadOnly Property DisplayName As String Implements IOptionsControl.DisplayName
        Get
            Return My.Resources.frmOptions_Navigation_Dialogs
        End Get
    End Property

    Public ReadOnly Property RestartRequired() As Boolean Implements IOptionsControl.RestartRequired
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each checkbox maps to the same handler property as in OnDisplayed, so a new setting must be
    ''' added to both methods.
    ''' </summary>
    Public Sub Save() Implements IOptionsControl.Save
        mSettingsHandler.FilterDisplay = chkDisplayDialog.Checked
        mSettingsHandler.FilterDimensions = chkDimensions.Checked
        mSettingsHandler.FilterNotes = chkNotes.Checked
        mSettingsHandler.FilterOthers = chkOthers.Checked
        mSettingsHandler.FilterSymbols = chkSymbols.Checked
        mSettingsHandler.FilterReferenceDimensions = chkReferenceDimensions.Checked
        mSettingsHandler.FilterSurfaceTextures = chkSurfaceTextures.Checked
        mSettingsHandler.ShowUpgradeWarning = chkUpgradeWarning.Checked
        mSettingsHandler.FilterDimensionsWithToleranceOnly = chkDimensionWithTolerances.Checked
        mSettingsHandler.FilterOrdinateSetOrigins = chkOrdinateSetOrigins.Checked
        mSettingsHandler.FilterHolesAndThreads = chkHoleAndThreads.Checked
        mSettingsHandler.FilterHolesAndThreadsWithTolerances = chkHolesThreadsWithTolerances.Checked
    End Sub

    ''' <summary>
    ''' The upgrade warning checkbox is the only control gated here. Save still writes its Checked
    ''' value even when the checkbox is disabled.
    ''' </summary>
    Public Sub ChangeAdminMode(ByVal Enabled As Boolean) Implements IOptionsControl.ChangeAdminMode
        IsAdminModeActive = Enabled

        Me.chkUpgradeWarning.Enabled = IsAdminModeActive
    End Sub

    Public ReadOnly Property SaveOnChange As Boolean Implements IOptionsControl.SaveOnChange
        Get
            ' Because this is False, checkbox edits stay only in the controls until the host calls
            ' Save.
            Return False
        End Get
    End Property

    Public Event SettingsChanged(ByVal source As EnumOptionChangedSource) Implements IOptionsControl.SettingsChanged

    Public Sub NotifySettingsChanged(ByVal source As EnumOptionChangedSource) Implements IOptionsControl.NotifySettingsChanged
    End Sub

    ''' <summary>
    ''' Reloading from the handler overwrites any checkbox changes that have not been saved.
    ''' </summary>
    Public Sub OnDisplayed() Implements IOptionsControl.OnDisplayed
        chkDisplayDialog.Checked = mSettingsHandler.FilterDisplay
        chkDimensions.Checked = mSettingsHandler.FilterDimensions
        chkNotes.Checked = mSettingsHandler.FilterNotes
        chkOthers.Checked = mSettingsHandler.FilterOthers
        chkSymbols.Checked = mSettingsHandler.FilterSymbols
        chkReferenceDimensions.Checked = mSettingsHandler.FilterReferenceDimensions
        chkSurfaceTextures.Checked = mSettingsHandler.FilterSurfaceTextures
        chkUpgradeWarning.Checked = mSettingsHandler.ShowUpgradeWarning
        chkDimensionWithTolerances.Checked = mSettingsHandler.FilterDimensionsWithToleranceOnly
        chkOrdinateSetOrigins.Checked = mSettingsHandler.FilterOrdinateSetOrigins
        chkHoleAndThreads.Checked = mSettingsHandler.FilterHolesAndThreads
        chkHolesThreadsWithTolerances.Checked = mSettingsHandler.FilterHolesAndThreadsWithTolerances
    End Sub
End Class
