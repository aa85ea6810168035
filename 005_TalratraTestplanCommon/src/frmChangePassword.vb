' A dialog that takes an old password and a new password typed twice, and only enables OK while
' both new entries match. After it closes with OK, the caller reads the entries through
' OldPassword and NewPassword. The window's position and size are restored from the supplied
' settings handler when the form is built. They are saved on each later move or resize once Load
' has run, and a Nothing handler turns off both restore and save.
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common
Public Class frmChangePassword

    ''' <summary>
    ''' Stays True until Load, so moves and resizes caused by restoring settings in the constructor
    ''' are not saved back.
    ''' </summary>
    Private IsLoading As Boolean = True

    Private mFormSettingsHandler As SettingsHandler
    Private Const FORM_NAME As String = "Testplan.ChangePassword"

    Public Sub New(FormSettingsHandler As SettingsHandler)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = My.Resources.logo
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        ' Called here because neither TextChanged handler has run yet, so both boxes are empty and
        ' equal and OK starts enabled.
        UpdateButtonStatus()
    End Sub

    ReadOnly Property OldPassword As String
        Get
            Return txtOldPassword.Text
        End Get
    End Property

    ReadOnly Property NewPassword As String
        Get
            Return txtNewPassword.Text
        End Get
    End Property

    Private Sub frmChangePassword_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    Private Sub frmChangePassword_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmChangePassword_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub txtNewPassword_TextChanged(sender As Object, e As EventArgs) Handles txtNewPassword.TextChanged
        UpdateButtonStatus()
    End Sub

    Private Sub txtNewPassword2_TextChanged(sender As Object, e As EventArgs) Handles txtNewPassword2.TextChanged
        UpdateButtonStatus()
    End Sub

    Private Sub UpdateButtonStatus()
        ' This is an exact, case-sensitive text comparison; the old password plays no part here.
        btnOK.Enabled = (txtNewPassword.Text = txtNewPassword2.Text)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
