' Keeps the list of options pages and opens the modal options dialog over that list. Pages are
' initialised with the common settings handler as soon as they are registered, and every dialog
' reuses the same list. Password checks and password change requests from the dialog are raised
' again to this class's subscribers. The result of a check is pushed to every page as its admin
' mode. On close, pages are saved unless the dialog forced a restart, and RestartRequired gathers
' the restart flags of all pages.
Option Strict On
Option Explicit On

Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common
Public Class OptionsHandler
    Public Event CheckPassword(Password As String, ByRef Valid As Boolean)
    Public Event RequestPasswordChange(OldPassword As String, NewPassword As String, ByRef Valid As Boolean)

    Private mCommonSettingsHandler As ISettingsHandler
    Private mFormSettingsHandler As SettingsHandler
    Private mRegisteredControls As New List(Of IOptionsControl)

    Private mForceRestart As Boolean = False

    Public Sub New(CommonSettingsHandler As ISettingsHandler)
        mCommonSettingsHandler = CommonSettingsHandler
        ' DirectCast throws if the named handler is not a SettingsHandler; a Nothing result passes
        ' through, and frmOptions then skips saving window settings.
        mFormSettingsHandler = DirectCast(mCommonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler"), SettingsHandler)

        ' Registered in the constructor, so this page always heads the navigation tree.
        RegisterControl(New uctOptionsCommonTolerances())
    End Sub

    Public Property RestartRequired As Boolean = False

    Public Sub RegisterControl(Control As IOptionsControl)
        mRegisteredControls.Add(Control)
        Control.Init(mCommonSettingsHandler)
    End Sub

    Public Sub ShowOptionsDialog(SelectControl As IOptionsControl, CommonSettingsPath As String)
        RestartRequired = False

        ' mForceRestart is only set when a dialog closes, so after one forced restart every later
        ' call shows the message and returns.
        If mForceRestart Then
            MessageBox.Show(My.Resources.Message_RestartPending, "Talratra.Testplan", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim vfrmOptions As New frmOptions(mFormSettingsHandler)
        AddHandler vfrmOptions.FormClosing, AddressOf OptionsDialog_FormClosing
        AddHandler vfrmOptions.CheckPassword, AddressOf OptionsDialog_CheckPassword
        AddHandler vfrmOptions.RequestPasswordChange, AddressOf OptionsDialog_RequestPasswordChange

        vfrmOptions.Init(mRegisteredControls, SelectControl, CommonSettingsPath)

        vfrmOptions.ShowDialog()
    End Sub

    Private Sub OptionsDialog_RequestPasswordChange(OldPassword As String, NewPassword As String, ByRef Valid As Boolean)
        RaiseEvent RequestPasswordChange(OldPassword, NewPassword, Valid)
    End Sub

    Private Sub OptionsDialog_CheckPassword(Password As String, ByRef Valid As Boolean)
        RaiseEvent CheckPassword(Password, Valid)

        ' Wert an die Controles wieder zurück geben
        For Each vControl In mRegisteredControls
            ' Runs after the subscribers have set Valid, so a rejected or unanswered check takes
            ' every page out of admin mode.
            vControl.ChangeAdminMode(Valid)
        Next
    End Sub

    Private Sub OptionsDialog_FormClosing(sender As Object, e As FormClosingEventArgs)
        Dim vfrmOptions = DirectCast(sender, frmOptions)

        ' When the dialog forced a restart, Save is skipped on all pages.
        mForceRestart = vfrmOptions.ForceRestart

        For Each vControl In mRegisteredControls
            ' Wenn Force Restart ist, dann nichts mehr nachprüfen
            If vfrmOptions.ForceRestart = False Then
                vControl.Save()
            End If
            ' RestartRequired is only reset at the start of ShowOptionsDialog, so a single page
            ' that needs a restart keeps it True for the whole loop.
            Me.RestartRequired = Me.RestartRequired Or vControl.RestartRequired
        Next
    End Sub
End Class
End Namespace
