' Shows a list of export errors, shows the inner exception's message when a row is double-clicked,
' and stores the window's position and size through an optional settings handler. The constructor
' restores the saved geometry first. IsLoading stays True until Load fires, so moves and resizes
' made during that restore are not written back. Init has to be called to fill the list.
Imports Talratra.Testplan.Common.Export
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common
Public Class frmExportErrors

#Region "Attributes, Declarations"

    ''' <summary>
    ''' Stays True from construction until Load, so the LocationChanged and SizeChanged handlers
    ''' skip saving while the constructor restores the geometry.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler
    Const FORM_NAME As String = "Testplan.ExportErrors"

#End Region

    Public Sub New(FormSettingsHandler As Forms.SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = My.Resources.logo

        Me.mFormSettingsHandler = FormSettingsHandler

        If Me.mFormSettingsHandler IsNot Nothing Then
            Me.mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Public Sub Init(ExportErrors As List(Of ExportErrorInfo))
        ' Each error becomes one row, added after any rows already present, so calling Init twice
        ' duplicates the rows; passing Nothing makes Select throw.
        Me.lvErrors.Items.AddRange(ExportErrors.Select(Function(e) New ExportErrorItem(e)).ToArray())
    End Sub

    Private Sub lvErrors_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lvErrors.MouseDoubleClick
        ' GetItemAt returns Nothing when the click misses every row; the DirectCast relies on
        ' every row being an ExportErrorItem, as Init adds only those.
        Dim ExportErrorItem As ExportErrorItem = DirectCast(Me.lvErrors.GetItemAt(e.X, e.Y), ExportErrorItem)
        If ExportErrorItem IsNot Nothing Then
            ' Errors without an inner exception do nothing on double-click.
            If (ExportErrorItem.ExportError.InnerException IsNot Nothing) Then
                MessageBox.Show(ExportErrorItem.ExportError.InnerException.Message, My.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmExportErrors_Load(sender As Object, e As EventArgs) Handles Me.Load
        IsLoading = False
    End Sub

    Private Sub frmExportErrors_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Once loaded, every resize step saves again; a Nothing handler turns persistence off
    ''' entirely.
    ''' </summary>
    Private Sub frmExportErrors_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub
End Class
End Namespace
