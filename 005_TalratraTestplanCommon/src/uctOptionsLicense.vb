' Options page for licensing: local versus network licensing with server, port and timeout, stored
' as LICENCE_* values through the common settings handler. Init loads stored values into cached
' fields and the controls, and UpdateControlStatus allows editing only in admin mode (server
' fields only with network selected). Save writes only in admin mode: it first compares the
' controls with the cache to decide whether a restart is required, then reloads the cache as the
' new baseline.
Namespace Talratra.Testplan.Common
Public Class uctOptionsLicense
    Implements IOptionsControl

    ''' <summary>
    ''' Obtained by name from the handler passed to Init; all reads and writes below go through it,
    ''' so Init must run first.
    ''' </summary>
    Private mCommonSettingsHandler As Settings.SettingsHandler

    Private IsAdminModeActive As Boolean = False

    Private IsRestartRequired As Boolean = False 'Flag für Restart Required - wird erst beim Speichern gesetzt!

    'Config-Einstellungen
    Private mLicenseMode As String
    ''' <summary>
    ''' Cached values last read from settings; Save compares the controls against them.
    ''' </summary>
    Private mLicenseServer As String
    Private mLicensePort As Integer
    Private mLicenseTimeOut As Integer

    Public Event SettingsChanged As IOptionsControl.SettingsChangedEventHandler Implements IOptionsControl.SettingsChanged
    Public Sub Init(SettingsHandler As ISettingsHandler) Implements IOptionsControl.Init
        mCommonSettingsHandler = SettingsHandler.GetCustomSettingsHandlerByName("CommonSettingsHandler")
        UpdateInitialValues()

        ' Local mode shows blank server, port 0 and timeout 10, overriding what
        ' UpdateInitialValues just put in the controls.
        If mLicenseMode = "LOCAL" Then
            rdbLocalLicense.Checked = True
            rdbNetworkLicensing.Checked = False
            txtServerName.Text = ""
            numPort.Value = 0
            numTimeOut.Value = 10

        Else
            rdbLocalLicense.Checked = False
            rdbNetworkLicensing.Checked = True
            txtServerName.Text = mLicenseServer
            numPort.Value = mLicensePort
            numTimeOut.Value = mLicenseTimeOut

        End If
        UpdateControlStatus()
    End Sub

    Private Sub UpdateInitialValues()
        mLicenseMode = mCommonSettingsHandler.GetCommonStringValue("LICENCE_MODE", "LOCAL")
        mLicenseServer = mCommonSettingsHandler.GetCommonStringValue("LICENCE_SERVER", "")
        mLicensePort = mCommonSettingsHandler.GetCommonIntValue("LICENCE_PORT", 0)
        mLicenseTimeOut = mCommonSettingsHandler.GetCommonIntValue("LICENCE_TIMEOUT", 10)

        txtServerName.Text = mLicenseServer
        numPort.Value = mLicensePort
        numTimeOut.Value = mLicenseTimeOut
    End Sub

    Private Sub UpdateControlStatus()
        rdbLocalLicense.Enabled = IsAdminModeActive
        rdbNetworkLicensing.Enabled = IsAdminModeActive

        ' And evaluates both sides; a field is editable only when admin mode is active and the
        ' network option is checked.
        txtServerName.Enabled = IsAdminModeActive And rdbNetworkLicensing.Checked
        numPort.Enabled = IsAdminModeActive And rdbNetworkLicensing.Checked
        numTimeOut.Enabled = IsAdminModeActive And rdbNetworkLicensing.Checked
    End Sub

    Public Sub Save() Implements IOptionsControl.Save
        ' Outside admin mode nothing is written and the restart flag keeps its previous value.
        If IsAdminModeActive Then
            ' Mode is NETWORK unless the local option is checked. Example: stored LOCAL with
            ' network now selected makes the restart flag True; saving again with nothing changed
            ' gives False, because server text is trimmed on both compare and store.
            Dim currentLicenseMode = "NETWORK"
            If rdbLocalLicense.Checked = True Then currentLicenseMode = "LOCAL"

            'RestartRequired bestimmen!
            IsRestartRequired = (currentLicenseMode <> mLicenseMode OrElse mLicenseServer <> Trim(txtServerName.Text) OrElse mLicensePort <> numPort.Value OrElse mLicenseTimeOut <> numTimeOut.Value)

            mCommonSettingsHandler.SetCommonStringValue("LICENCE_MODE", currentLicenseMode)
            ' Local mode resets server, port and timeout to the same defaults Init displays for
            ' it.
            If rdbLocalLicense.Checked Then
                mCommonSettingsHandler.SetCommonStringValue("LICENCE_SERVER", "")
                mCommonSettingsHandler.SetCommonIntValue("LICENCE_PORT", 0)
                mCommonSettingsHandler.SetCommonIntValue("LICENCE_TIMEOUT", 10)
            Else
                mCommonSettingsHandler.SetCommonStringValue("LICENCE_SERVER", Trim(txtServerName.Text))
                mCommonSettingsHandler.SetCommonIntValue("LICENCE_PORT", numPort.Value)
                mCommonSettingsHandler.SetCommonIntValue("LICENCE_TIMEOUT", numTimeOut.Value)
            End If

            ' Refreshes the cache so the next Save compares against what was just written.
            UpdateInitialValues()
        End If
    End Sub

    Public ReadOnly Property DisplayName As String Implements IOptionsControl.DisplayName
        Get
            Return My.Resources.Resources.Options_Section_Licensing
        End Get
    End Property

    Public ReadOnly Property RestartRequired As Boolean Implements IOptionsControl.RestartRequired
        Get
            Return IsRestartRequired
        End Get
    End Property

    Public Sub ChangeAdminMode(Enabled As Boolean) Implements IOptionsControl.ChangeAdminMode
        IsAdminModeActive = Enabled
        UpdateControlStatus()
    End Sub

    Public Sub OnDisplayed() Implements IOptionsControl.OnDisplayed

    End Sub

    Private Sub rdbLocalLicense_CheckedChanged(sender As Object, e As EventArgs) Handles rdbLocalLicense.CheckedChanged
        UpdateControlStatus()
    End Sub

    Private Sub rdbNetworkLicensing_CheckedChanged(sender As Object, e As EventArgs) Handles rdbNetworkLicensing.CheckedChanged
        UpdateControlStatus()
    End Sub

    Public ReadOnly Property SaveOnChange As Boolean Implements IOptionsControl.SaveOnChange
        Get
            Return False
        End Get
    End Property

    Public Sub NotifySettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.NotifySettingsChanged

    End Sub
End Class
End Namespace
