' A dialog that asks for a password, which the caller reads through Password after OK. It can also
' open frmChangePassword and pass the entered old and new values to whoever handles
' RequestPasswordChange. The handler reports the outcome through the ByRef Valid flag, and a False
' result shows an error message box while this dialog stays open. Window bounds are restored from
' the settings handler when the form is built and saved on later moves and resizes.
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common
Public Class frmUnlock

    ''' <summary>
    ''' Blocks saving until Load, so the bounds applied by RestoreWindowSettings are not written
    ''' straight back.
    ''' </summary>
    Private IsLoading As Boolean = True

    Private mFormSettingsHandler As SettingsHandler
    Private Const FORM_NAME As String = "Testplan.Unlock"

    Public Sub New(FormSettingsHandler As SettingsHandler)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = My.Resources.logo
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
    End Sub

    Public ReadOnly Property Password As String
        Get
            Return txtPassword.Text
        End Get
    End Property

    Private Sub frmUnlock_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    Private Sub frmUnlock_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmUnlock_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnChangePassword_Click(sender As Object, e As EventArgs) Handles btnChangePassword.Click
        ' The same settings handler is passed on, and the change dialog keeps its bounds under its
        ' own form name; Using disposes it after its values are read.
        Using frm = New frmChangePassword(mFormSettingsHandler)
            If frm.ShowDialog() = DialogResult.OK Then
                ' Starts False, so with no handler attached, or one that never sets it, the change
                ' counts as failed and the error is shown.
                Dim Valid As Boolean
                RaiseEvent RequestPasswordChange(frm.OldPassword, frm.NewPassword, Valid)
                If Not Valid Then
                    MessageBox.Show(My.Resources.Msg_ErrorChangePassword, My.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End Using
    End Sub

    Public Event RequestPasswordChange(OldPassword As String, NewPassword As String, ByRef Valid As Boolean)
End Class
End Namespace
