' Shows a modal menu of four maintenance actions and reports the chosen one back to the caller.
' Each button sets DialogResult to OK, stores its action in MaintenanceAction and closes the form,
' so the caller reads MaintenanceAction only after an OK result. Window position and size are
' restored in the constructor and saved on later moves or resizes. The IsLoading flag keeps the
' restore itself from being written back.
Imports Talratra.Testplan.Common.Forms

Public Class frmMaintenance

    ''' <summary>
    ''' Stays True until Load fires, so moves and resizes caused by RestoreWindowSettings in the
    ''' constructor are not saved.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Common.Forms.SettingsHandler
    Private Const FORM_NAME As String = "Inventor.Maintenance"

    Public Sub New()
        InitializeComponent()
        ' The handler can be Nothing, and every use below checks for that first.
        mFormSettingsHandler = SettingsHandler.GetHandler().GetCustomSettingsHandlerByName("FormSettingsHandler")
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmMaintenance_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    ''' <summary>
    ''' Stays ShowDebugWindow unless a button changes it, so it only means something when
    ''' DialogResult is OK.
    ''' </summary>
    Public Property MaintenanceAction As EnumMaintenanceAction = EnumMaintenanceAction.ShowDebugWindow

    Public Sub Init(FileRequiresUpdate As Boolean)
        ' The upgrade button is enabled only when the caller passes True; Init should run before
        ' the form is shown.
        btnUpgradeFile.Enabled = FileRequiresUpdate
    End Sub

    Private Sub btnResetElement_Click(sender As Object, e As EventArgs) Handles btnResetElement.Click
        Me.DialogResult = DialogResult.OK
        Me.MaintenanceAction = EnumMaintenanceAction.ResetElement
        Me.Close()
    End Sub

    Private Sub btnShowDebugWindow_Click(sender As Object, e As EventArgs) Handles btnShowDebugWindow.Click
        Me.DialogResult = DialogResult.OK
        Me.MaintenanceAction = EnumMaintenanceAction.ShowDebugWindow
        Me.Close()
    End Sub

    Private Sub btnShowPatternTester_Click(sender As Object, e As EventArgs) Handles btnShowPatternTester.Click
        Me.DialogResult = DialogResult.OK
        Me.MaintenanceAction = EnumMaintenanceAction.ShowPatternTestWindow
        Me.Close()
    End Sub

    Private Sub btnUpgradeFile_Click(sender As Object, e As EventArgs) Handles btnUpgradeFile.Click
        Me.DialogResult = DialogResult.OK
        Me.MaintenanceAction = EnumMaintenanceAction.UpgradeFile
        Me.Close()
    End Sub

    Private Sub frmMaintenance_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' Saves on every move after loading, so the last position is persisted even if the dialog
        ' is cancelled.
        If (Not IsLoading) AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If

    End Sub

    Private Sub frmMaintenance_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If (Not IsLoading) AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
End Class
