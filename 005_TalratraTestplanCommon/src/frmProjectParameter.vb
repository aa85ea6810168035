' Dialog that shows project parameters in an embedded parameter control and closes with OK after
' saving or with Cancel without saving. It can also re-fetch values for parameters that have a
' source. Init must run before the buttons are used, because it supplies the list that Refresh
' filters. Window bounds are restored in the constructor and saved after every later move or
' resize.
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Common.Project

Namespace Talratra.Testplan.Common
Public Class frmProjectParameter

    Public Event RefreshParameter(parameterList As List(Of ProjectParameter))


    Private mParameterList As List(Of ProjectParameter)

    ''' <summary>
    ''' Stays True until Load fires, so moves and resizes caused by restoring the saved bounds are
    ''' not written back.
    ''' </summary>
    Private IsLoading As Boolean = True

    Private mFormSettingsHandler As Forms.SettingsHandler
    Private Const FORM_NAME As String = "Testplan.ProjectParameter"

    Public Sub New(displayRefreshButton As Boolean, FormSettingsHandler As Forms.SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.Icon = My.Resources.logo
        btnRefresh.Visible = displayRefreshButton


        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
    Public Sub Init(parameterList As List(Of ProjectParameter))
        mParameterList = parameterList
        uctProjectParameters.DisplayData(parameterList)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Commits the control's edits before the dialog closes with OK.
        uctProjectParameters.Save()
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click

        ' Only parameters with a non-empty SourceKey are refreshed; event handlers run before
        ' UpdateData, so the control shows whatever they changed.
        Dim ParameterList = (From p As ProjectParameter In mParameterList Where p.Definition.SourceKey <> "").ToList
        RaiseEvent RefreshParameter(ParameterList)
        uctProjectParameters.UpdateData(ParameterList)


    End Sub
    Private Sub frmProjectParameter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    Private Sub frmProjectParameter_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged
        If IsLoading = True Then Exit Sub
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
    Private Sub frmProjectParameter_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        If IsLoading = True Then Exit Sub
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
End Class
End Namespace
