' Hosts the export pattern editor control in a window whose position and size are kept in a shared
' form settings handler under a fixed key. The constructor restores the stored placement, and Init
' passes the object type on to the embedded control. Saving is held back until the Load event has
' run, so that moves and resizes made while the window is being built do not overwrite the stored
' placement.
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Forms

Public Class frmExportPatternEditor

    ''' <summary>
    ''' Stays True until Load runs; the move and resize handlers save nothing while it is True.
    ''' </summary>
    Private IsLoading As Boolean = True

    Private mFormSettingsHandler As Common.Forms.SettingsHandler
    Private Const FORM_NAME As String = "Inventor.ExportPatternEditor"

    Public Sub New()
        InitializeComponent()
        Me.Icon = My.Resources.logo

        ' The handler can be Nothing, so the form then opens without restoring or saving its
        ' placement.
        mFormSettingsHandler = SettingsHandler.GetHandler().GetCustomSettingsHandlerByName("FormSettingsHandler")
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Public Sub Init(ObjectType As EnumObjectType)
        ' The embedded control receives the object type together with a fixed True flag.
        uctExportPatternEditor.Init(ObjectType, True)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmExportPatternEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    Private Sub frmExportPatternEditor_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmExportPatternEditor_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

End Class
