' A dialog that lets the user pick one pattern definition from a list. It remembers its window
' position and size through a shared settings handler. The constructor restores the saved window
' placement, and the Load handler clears IsLoading. Only after that do move and resize events save
' the placement again, so the restore itself is never written back. Callers call Init before
' showing the form, then read SelectedPattern when the result is OK.
Imports Talratra.Testplan.Common.Forms

Public Class frmPatternSelector
    ''' <summary>
    ''' Stays True until Load, which keeps the move and resize events raised by the restore in the
    ''' constructor from being saved.
    ''' </summary>
    Private IsLoading As Boolean = True

    Private mFormSettingsHandler As Common.Forms.SettingsHandler
    Private Const FORM_NAME As String = "Inventor.PatternSelector"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = My.Resources.logo

        'Hole den FormSttings Handler
        mFormSettingsHandler = SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")
        ' If the handler is not registered, the window neither restores nor saves its placement.
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

    End Sub

    ''' <summary>
    ''' The list must not be empty, because selecting index 0 in an empty combo box throws. A second
    ''' call adds the items again and appends the number to the note once more.
    ''' </summary>
    Public Sub Init(Patterns As List(Of PatternDefinitionInfo), Number As String)
        cmbPatterns.Items.AddRange(Patterns.ToArray)
        cmbPatterns.SelectedIndex = 0
        lblNote.Text &= " " & Number
    End Sub

    Public ReadOnly Property SelectedPattern As PatternDefinitionInfo
        Get
            ' Returns Nothing if nothing is selected.
            Return DirectCast(cmbPatterns.SelectedItem, PatternDefinitionInfo)
        End Get
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Setting DialogResult makes ShowDialog return OK to the caller.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmPatternSelector_Load(sender As Object, e As EventArgs) Handles Me.Load
        IsLoading = False
    End Sub

    Private Sub frmPatternSelector_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    Private Sub frmPatternSelector_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub
End Class
