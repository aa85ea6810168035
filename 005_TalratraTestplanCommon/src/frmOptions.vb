' Modal options dialog that shows one options page at a time in the right panel. The page is
' chosen from a navigation tree with one node per page. Init subscribes to each page's
' SettingsChanged and broadcasts every change to all pages. It also builds the tree and grows the
' form to fit the tallest page. It enables unlocking only if a file can be written to the common
' settings folder. The page being shown is saved when the user leaves it, or when the dialog is
' closed with the Close button, if its SaveOnChange is set. Window size and position are written
' through the form settings handler once Load has run.
Option Strict On
Option Explicit On

Imports System.IO
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common
Public Class frmOptions
    ''' <summary>
    ''' Stays True until Load, so the restore in the constructor and the height change in Init are
    ''' not written back as window settings.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As SettingsHandler
    Private Const FORM_NAME As String = "Testplan.Options"
    Private mControlList As New List(Of IOptionsControl)
    ''' <summary>
    ''' Set by the Close button; from then on DoForceRestart does nothing.
    ''' </summary>
    Private IsClosing As Boolean = False

    Public Event CheckPassword(Password As String, ByRef Valid As Boolean)
    Public Event RequestPasswordChange(OldPassword As String, NewPassword As String, ByRef Valid As Boolean)

    Public Sub New(FormSettingsHandler As SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

        Me.Icon = My.Resources.logo
    End Sub

    ''' <summary>
    ''' Read by OptionsHandler when the form closes; when True, no page is saved and later dialogs
    ''' are refused.
    ''' </summary>
    Public Property ForceRestart As Boolean

    Public Sub Init(ControlList As List(Of IOptionsControl), SelectControl As IOptionsControl, CommonSettingsPath As String)
        Dim vControlNodes As New List(Of ControlNode)

        ' Aufräumen
        mControlList.ForEach(Sub(c) RemoveHandler c.SettingsChanged, AddressOf Control_SettingsChanged)
        mControlList.Clear()

        ' Liste erstellen
        For Each vControl In ControlList
            AddHandler vControl.SettingsChanged, AddressOf Control_SettingsChanged
            mControlList.Add(vControl)
            vControlNodes.Add(New ControlNode(vControl))
            ' OnDisplayed is called for every page while the list is built, not when a page is
            ' selected in the tree.
            vControl.OnDisplayed()
        Next

        ' Baumstruktur leeren und aufbauen
        tvNavigation.Nodes.Clear()
        tvNavigation.Nodes.AddRange(vControlNodes.ToArray)

        ' Größe einstellen
        Dim vMaxHeight As Integer = ControlList.Max(Function(c) DirectCast(c, Control).Height)
        If spcMain.Panel2.Size.Height < vMaxHeight Then
            Me.Height += (vMaxHeight - spcMain.Panel2.Size.Height)
        End If

        ' Control selektieren
        If tvNavigation.Nodes.Count > 0 Then
            ' Kein Control angegeben, dann das erste Element der Liste anwählen
            If SelectControl IsNot Nothing Then
                ' FirstOrDefault yields Nothing when the page is not in the list, which falls
                ' through to the first node below.
                tvNavigation.SelectedNode = vControlNodes.Where(Function(n) n.Control Is SelectControl).FirstOrDefault
            End If
            If tvNavigation.SelectedNode Is Nothing Then
                tvNavigation.SelectedNode = tvNavigation.Nodes(0)
            End If
        End If

        ' rechte für unlock prüfen
        Dim vUnlockButtonEnabled As Boolean = False
        ' Write probe: a uniquely named .tmp file is created and deleted again. Any exception,
        ' such as a missing permission, leaves btnUnlock disabled.
        Try
            If Directory.Exists(CommonSettingsPath) = False Then
                Directory.CreateDirectory(CommonSettingsPath)
            End If

            Dim fullFileName = Path.Combine(CommonSettingsPath, Guid.NewGuid().ToString() + ".tmp")
            Using fs = File.Create(fullFileName)
                ' leere Datei erzeugen
            End Using
            File.Delete(fullFileName)
            vUnlockButtonEnabled = True
        Catch ex As Exception
        End Try
        btnUnlock.Enabled = vUnlockButtonEnabled

    End Sub

    Public Sub DoForceRestart()
        If IsClosing Then Return
        ForceRestart = True
        Me.Close()
    End Sub

    Private Sub Control_SettingsChanged(source As EnumOptionChangedSource)
        ' Every page, including the one that raised the change, gets the notification.
        mControlList.ForEach(Sub(c) c.NotifySettingsChanged(source))
    End Sub

    Private Sub tvNavigation_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvNavigation.AfterSelect

        ' Kontrolle der noch angezeigt wird reset
        Dim vCurrentControl As IOptionsControl = Nothing
        ' Panel2 only ever holds the one page added below, so index 0 is the page being left;
        ' anything else there fails the DirectCast.
        If spcMain.Panel2.Controls.Count > 0 Then
            vCurrentControl = DirectCast(spcMain.Panel2.Controls(0), IOptionsControl)
        End If

        ' Optionen speichern
        If vCurrentControl IsNot Nothing AndAlso vCurrentControl.SaveOnChange Then
            vCurrentControl.Save()
        End If

        ' Kontrolle aus dem Optionen Dialog entfernen
        spcMain.Panel2.Controls.Clear()

        ' Kontrolle anzeigen
        If tvNavigation.SelectedNode IsNot Nothing Then
            vCurrentControl = DirectCast(tvNavigation.SelectedNode, ControlNode).Control
            DirectCast(vCurrentControl, Control).Dock = DockStyle.Fill
            spcMain.Panel2.Controls.Add(DirectCast(vCurrentControl, Control))
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        IsClosing = True


        Dim vCurrentControl As IOptionsControl = Nothing
        If spcMain.Panel2.Controls.Count > 0 Then
            vCurrentControl = DirectCast(spcMain.Panel2.Controls(0), IOptionsControl)
        End If

        ' Same save as when switching pages. OptionsHandler's FormClosing handler then calls Save
        ' on every page again, unless a restart was forced.
        If vCurrentControl IsNot Nothing AndAlso vCurrentControl.SaveOnChange Then
            vCurrentControl.Save()
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Load runs when ShowDialog first shows the form, which is after Init, so changes made
        ' from here on are saved.
        IsLoading = False
    End Sub

    Private Sub frmOptions_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Writes the settings on every resize, not just on close.
        If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmOptions_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub btnUnlock_Click(sender As Object, e As EventArgs) Handles btnUnlock.Click
        Dim vValid As Boolean = False
        Dim vCanceled As Boolean = False

        ' tatsächliche abfrage durchführen
        Do
            Dim vfrmUnlock As New frmUnlock(mFormSettingsHandler)
            AddHandler vfrmUnlock.RequestPasswordChange, AddressOf Unlock_RequestPasswordChange
            If vfrmUnlock.ShowDialog = DialogResult.OK Then
                ' vValid is passed ByRef up through OptionsHandler, whose subscribers decide it;
                ' OptionsHandler then sets admin mode on all pages from it.
                RaiseEvent CheckPassword(vfrmUnlock.Password, vValid)

                If vValid = False Then
                    MessageBox.Show(My.Resources.Msg_ErrorUnlock, My.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                vCanceled = True
            End If
            ' Unhooked before Dispose, so the disposed form keeps no link to this dialog.
            RemoveHandler vfrmUnlock.RequestPasswordChange, AddressOf Unlock_RequestPasswordChange
            vfrmUnlock.Dispose()
        Loop Until vValid Or vCanceled
    End Sub

    Private Sub Unlock_RequestPasswordChange(OldPassword As String, NewPassword As String, ByRef Valid As Boolean)
        ' Passes the unlock form's password change request up to OptionsHandler, which raises it
        ' again to its own subscribers.
        RaiseEvent RequestPasswordChange(OldPassword, NewPassword, Valid)
    End Sub

End Class
End Namespace
