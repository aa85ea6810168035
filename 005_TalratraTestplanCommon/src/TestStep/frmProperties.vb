' Dialog that shows test step properties in an embedded editor and commits them only through OK.
' The caller passes an optional settings handler and then calls Init with the list before showing
' the dialog. Window position and size are restored at construction and saved on every move or
' resize after Load.
Namespace Talratra.Testplan.Common.TestStep
Public Class frmProperties

    ''' <summary>
    ''' Starts True so that move and resize events raised before Load, such as those from restoring
    ''' the window, are not saved back.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Talratra.Testplan.Common.Forms.SettingsHandler

    Private Const FORM_NAME As String = "Testplan.PropertyValues"

    Public Sub New(FormSettingsHandler As Talratra.Testplan.Common.Forms.SettingsHandler)
        Me.InitializeComponent()

        Icon = My.Resources.logo
        mFormSettingsHandler = FormSettingsHandler
        'Einstellungen vornehmen für den Dialog (Position und Größe)
        If (mFormSettingsHandler IsNot Nothing) Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Public Sub Init(propertyList As List(Of TestStepProperty))
        Me.uctPropertyEditor.DisplayData(propertyList)
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Only this path calls Save, so Cancel skips the editor's Save call.
        Me.uctPropertyEditor.Save()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmProperties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' From here on, moves and resizes are persisted.
        Me.IsLoading = False
    End Sub

    Private Sub frmProperties_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If (Not Me.IsLoading AndAlso mFormSettingsHandler IsNot Nothing) Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmProperties_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If (Not Me.IsLoading AndAlso mFormSettingsHandler IsNot Nothing) Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

End Class
End Namespace
