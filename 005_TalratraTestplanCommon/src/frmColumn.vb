' Dialog for entering a column name. Init can prefill the name, and OK or Cancel sets DialogResult
' and closes the form, after which ColumnName still returns the text. Window position and size are
' restored under FORM_NAME at construction and saved whenever they change after Load.
Namespace Talratra.Testplan.Common
Public Class frmColumn
    ''' <summary>
    ''' Stays True until Load, so moves and resizes from restoring settings or the first display are
    ''' not saved back.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler
    Private Const FORM_NAME As String = "Testplan.Column"

    Public Sub New(ByVal FormSettingsHandler As Forms.SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Icon = My.Resources.logo
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        mFormSettingsHandler = FormSettingsHandler
        ' Without a handler nothing is restored or saved.
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

    End Sub

    ''' <summary>
    ''' Setting the text raises TextChanged, which enables OK for a non-empty name.
    ''' </summary>
    Public Sub Init(Name As String)
        txtColumnName.Text = Name
    End Sub

    Public ReadOnly Property ColumnName As String
        Get
            Return txtColumnName.Text
        End Get
    End Property

    Private Sub txtColumnName_TextChanged(sender As Object, e As EventArgs) Handles txtColumnName.TextChanged
        ' A name made only of spaces still counts as non-empty.
        btnOK.Enabled = txtColumnName.Text.Length > 0
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmColumn_Load(sender As Object, e As EventArgs) Handles Me.Load
        IsLoading = False
    End Sub

    Private Sub frmColumn_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmColumn_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

End Class
End Namespace
