' Dialog for editing the display name of a ListValueDefinition. The caller constructs it with an
' optional settings handler, calls Init to fill the text box, shows it, then calls Save to copy
' the text back. Window settings are restored in the constructor, and saved on each move or resize
' once Load has run.
Imports Talratra.Testplan.Common.Properties
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common
Public Class frmListValue
    ''' <summary>
    ''' Stays True until Load, so resizes or moves caused by restoring settings in the constructor
    ''' are not written back.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler

    Private Const FORM_NAME As String = "Testplan.ListValue"

    Public Sub New(FormSettingsHandler As Forms.SettingsHandler)
        ' Dieser Aufruf ist für Designer erforderlich.
        InitializeComponent()
        Icon = My.Resources.logo
        ' Nothing is accepted, and every settings call is then skipped.
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Public Sub Init(value As ListValueDefinition)
        txtDisplayText.Text = value.DisplayName
        ' An empty name keeps OK disabled, because "" has length 0.
        btnOk.Enabled = txtDisplayText.Text.Length > 0
    End Sub

    Public Sub Save(value As ListValueDefinition)
        ' Copies the text without checks; the caller decides whether to call this after OK.
        value.DisplayName = txtDisplayText.Text
    End Sub

    Private Sub frmListValue_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    Private Sub frmListValue_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    Private Sub frmListValue_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies the same rule as Init on each edit.
    ''' </summary>
    Private Sub txtDisplayText_TextChanged(sender As Object, e As EventArgs) Handles txtDisplayText.TextChanged
        btnOk.Enabled = txtDisplayText.Text.Length > 0
    End Sub
End Class
End Namespace
