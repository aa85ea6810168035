' Shows the build version and, in local license mode, the license details held by the
' LicenseManager passed to Init; in other modes it hides every license control. The constructor
' restores saved window bounds, and move or resize events save them again only after Load has
' finished. Callers construct the form and then call Init before showing it, because Init fills
' the license fields. The register button stores a chosen license file, and the request button
' opens a pre-filled mail in the default mail client.
Option Explicit On

Imports Norverio.Common
Imports System.Text

Public NotInheritable Class frmInfo

#Region "Fields"

    ''' <summary>
    ''' Stays True until Load ends, so the moves and resizes caused by restoring bounds and by the
    ''' first layout are not saved back over the stored values.
    ''' </summary>
    Private IsLoading As Boolean = True

    ' Settings Handler for Form
    Private mFormSettingsHandler As Talratra.Testplan.Common.Forms.SettingsHandler

    ' Name of this Form
    Private Const FORM_NAME As String = "Inventor.Info"

    ' LicEXT object
    Private mLicenseManager As Norverio.Common.LicenseManager

#End Region

#Region "Constructors"

    ' New Form
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.mFormSettingsHandler = CType(SettingsHandler.GetHandler().GetCustomSettingsHandlerByName("FormSettingsHandler"), Talratra.Testplan.Common.Forms.SettingsHandler)
        ' The handler is looked up by name and cast; when none is found, window settings are
        ' neither restored nor saved.
        If Not (Me.mFormSettingsHandler Is Nothing) Then
            Me.mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Init the form
    ''' - set the required form data
    ''' </summary>
    ''' <param name="LicenseManager"></param>
    ''' <remarks>
    ''' </remarks>
    Public Sub Init(LicenseManager As Norverio.Common.LicenseManager)

        ' Set license manager object
        Me.mLicenseManager = LicenseManager

        ' Fill Licensing Info
        Me.SetLicenseInfo()

    End Sub

    Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set Version in Label
        lblBuild.Text = String.Format("Version {0}", Reflection.Assembly.GetExecutingAssembly().GetName().Version)

        ' Set Image
        Me.PictureBox1.Image = My.Resources.bn02

        ' From here on the LocationChanged and SizeChanged handlers persist window bounds.
        IsLoading = False
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Close Form
        Me.Close()
    End Sub

    Private Sub SetLicenseInfo()
        ' mLicenseManager is only read in this branch, so Init with Nothing fails only in local
        ' mode.
        If SettingsHandler.GetHandler.LicenseSettings.LocalMode Then
            Me.txtMaschineID.Text = mLicenseManager.LicenseData.MachineID
            Me.txtHostName.Text = Environment.MachineName
            Me.txtLicenseFile.Text = SettingsHandler.GetHandler.LicenseSettings.LicenseFile


            ' There is no Case Else, so a state not listed here leaves txtState unchanged.
            Select Case mLicenseManager.LicenseData.State
                Case EnumLicenseState.MaintenanceExpired
                    Me.txtState.Text = My.Resources.frmInfo_MaintenanceExpired
                Case EnumLicenseState.NotLicensed
                    Me.txtState.Text = My.Resources.frmInfo_NoLicense
                Case EnumLicenseState.TrialLicense
                    Me.txtState.Text = My.Resources.frmInfo_TrialLicense
                Case EnumLicenseState.ValidLicense
                    Me.txtState.Text = My.Resources.frmInfo_ValidLicense
            End Select

            Me.btnRegister.Visible = True
            ' A code can be requested for every state except a valid license, for example a trial
            ' or expired maintenance.
            Me.btnRequestCode.Visible = mLicenseManager.LicenseData.State <> EnumLicenseState.ValidLicense
        Else
            ' Only the license fields, labels and buttons are hidden; the version label and image
            ' stay visible.
            Me.txtMaschineID.Visible = False
            Me.txtHostName.Visible = False
            Me.txtLicenseFile.Visible = False
            Me.txtState.Visible = False
            Me.lblRegisterHeading.Visible = False
            Me.lblState.Visible = False
            Me.lblRegistered.Visible = False
            Me.lblIssuedTo.Visible = False
            Me.lblMaintenanceEnd.Visible = False

            Me.btnRegister.Visible = False
            Me.btnRequestCode.Visible = False
        End If
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click

        Dim lFileDialog As OpenFileDialog = New OpenFileDialog

        ' Set File Filter
        lFileDialog.Filter = My.Resources.LicenseFileFilter

        ' Check File Exists property
        lFileDialog.CheckFileExists = True

        ' Dialog Result
        If lFileDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            ' The path is saved at once, but the current license is not reloaded here; the user
            ' only sees the restart message.
            SettingsHandler.GetHandler.LicenseSettings.LicenseFile = lFileDialog.FileName
            SettingsHandler.GetHandler.SaveLicenseSettings()

            MessageBox.Show(My.Resources.Msg_Restart, My.Resources.Msg_TitleInfo, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub btnRequestCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestCode.Click

        'Create Mail Script
        Dim lMailString As StringBuilder = New StringBuilder()

        ' Builds a mailto URI where the subject's VERSION token becomes the assembly version.
        lMailString.Append("mailto:" & "info@vendor.example")
        lMailString.Append("?subject=" & My.Resources.CodeRequest_Subject.Replace("VERSION", System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString))
        ' Host and machine values come from the text boxes, which SetLicenseInfo fills in local
        ' mode, the only mode where this button is visible. {\n} becomes %0A, a URL-encoded line
        ' feed; no other characters are escaped.
        lMailString.Append("&body=" & My.Resources.CodeRequest_Body.Replace("{HOSTNAME}", Me.txtHostName.Text).Replace("{MAC}", Me.txtMaschineID.Text).Replace("{\n}", "%0A"))

        'Create from string with mail string
        Dim lMailProcessInfo As ProcessStartInfo
        lMailProcessInfo = New ProcessStartInfo(lMailString.ToString())
        ' Shell execution passes the mailto URI to the default mail handler instead of treating it
        ' as a program path.
        lMailProcessInfo.UseShellExecute = True

        'Start mail client
        Try
            Process.Start(lMailProcessInfo)
        Catch ex As Exception
            ' Any start failure, such as having no mail handler, is shown as the full exception
            ' text instead of being thrown.
            MsgBox(ex.ToString)
        End Try
    End Sub

    'Save Location
    Private Sub frmInfo_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        If Not Me.IsLoading Then
            If Not (Me.mFormSettingsHandler Is Nothing) Then
                ' Bounds are saved under FORM_NAME, the same key the constructor restores from.
                Me.mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    'Save Size
    Private Sub frmInfo_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Same guard as LocationChanged, so a resize during loading is not saved.
        If Not Me.IsLoading Then
            If Not (Me.mFormSettingsHandler Is Nothing) Then
                Me.mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub
#End Region

End Class
