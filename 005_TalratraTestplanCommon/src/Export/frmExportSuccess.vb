' Dialog shown after an export, displaying the test plan file path and the PDF path. Buttons open
' either file or its containing folder through the shell. Init must be called to fill in the
' paths. Window position and size are restored from the settings handler in the constructor and
' saved on every move or resize after Load. The IsLoading flag keeps the geometry changes made
' during construction and restore from being written back.
Imports Talratra.Testplan.Common

Namespace Talratra.Testplan.Common.Export
Public Class frmExportSuccess

    ''' <summary>
    ''' True from construction until Load, suppressing saves of window settings.
    ''' </summary>
    Private IsLoading As Boolean
    Private mFormSettingsHandler As Forms.SettingsHandler

    Public Sub New(FormSettingsHandler As Forms.SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        IsLoading = True
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = My.Resources.logo
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            ' Runs while IsLoading is still True, so the LocationChanged and SizeChanged events
            ' this triggers do not save the settings straight back.
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    'FormName
    Private Const FORM_NAME As String = "Testplan.ExportSuccess"

    Public Sub Init(TestplanFileName As String, PDFFileName As String)
        txtTestplanFile.Text = TestplanFileName
        txtPDFFile.Text = PDFFileName
        ' An empty PDF name means no PDF was written. Both PDF buttons are disabled because the
        ' text box then holds a message instead of a path.
        If PDFFileName = "" Then
            btnOpenPDFFile.Enabled = False
            btnOpenPDFFolder.Enabled = False
            txtPDFFile.Text = My.Resources.Export_Success_FileNotCreated
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The caller sees OK as the dialog result.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnOpenTestplanFile_Click(sender As Object, e As EventArgs) Handles btnOpenTestplanFile.Click
        ShowFileFolder(txtTestplanFile.Text, False)
    End Sub
    Private Sub btnOpenTestplanFolder_Click(sender As Object, e As EventArgs) Handles btnOpenTestplanFolder.Click
        ShowFileFolder(txtTestplanFile.Text, True)
    End Sub
    Private Sub btnOpenPDFFile_Click(sender As Object, e As EventArgs) Handles btnOpenPDFFile.Click
        ShowFileFolder(txtPDFFile.Text, False)
    End Sub
    Private Sub btnOpenPDFFolder_Click(sender As Object, e As EventArgs) Handles btnOpenPDFFolder.Click
        ShowFileFolder(txtPDFFile.Text, True)
    End Sub

    ''' <param name="Folder">True, wenn Folder, sonst folder + file</param>
    Private Sub ShowFileFolder(Name As String, Folder As Boolean)
        Dim Pfad As String = Name

        ' An empty path does nothing.
        If Pfad <> "" Then
            If Folder Then
                ' Reduces the file path to its directory, e.g. plans\x.pdf becomes plans.
                Pfad = IO.Path.GetDirectoryName(Pfad)
            End If

            Dim psi As New ProcessStartInfo(Pfad)
            ' Shell execution lets the system open a document with its associated program and a
            ' folder in the file browser; a plain process start could not do this.
            psi.UseShellExecute = True
            Try
                Process.Start(psi)
            Catch ex As Exception
                ' The resource text carries {\n} and {MESSAGE} placeholders that are replaced by a
                ' line break and the exception message.
                MessageBox.Show(My.Resources.Msg_Error_OpenFile.Replace("{\n}", Environment.NewLine).Replace("{MESSAGE}", ex.Message), My.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
    End Sub

    Private Sub frmExportSuccess_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' From here on, moves and resizes are persisted.
        IsLoading = False
    End Sub

    Private Sub frmExportSuccess_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmExportSuccess_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
End Class
End Namespace
