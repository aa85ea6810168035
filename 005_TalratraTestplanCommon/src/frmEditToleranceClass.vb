' Dialog for entering or renaming a tolerance class name. The caller builds it with an optional
' settings handler, calls Init with the current name, shows it and reads ClassName after OK, while
' the OK button is switched on or off as the name text changes. Window layout is restored under
' its own key at construction and saved on move or resize once loading is done.
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common
Public Class frmEditToleranceClass

#Region " Properties etc "

    '-Form settings
    Private IsLoading As Boolean = True
    ''' <summary>
    ''' May be Nothing; each use is guarded, so layout persistence is then skipped.
    ''' </summary>
    Private mFormSettingsHandler As SettingsHandler
    Private Const FORM_NAME As String = "Testplan.EditToleranceClass"

#End Region

#Region " Constructors & Destructors "

    Public Sub New(FormSettingsHandler As SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = My.Resources.logo

        '-Save it to load and safe settings
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            ' Runs before Load while IsLoading is True, so the restored position and size are not
            ' saved again.
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

    End Sub

#End Region

#Region " Public Functions "

    Public Sub Init(ClassName As String)

        Me.txtName.Text = ClassName

    End Sub

    Public ReadOnly Property ClassName As String
        Get
            Return Me.txtName.Text
        End Get
    End Property

#End Region

#Region " Control Events "

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged

        ' Only emptiness is checked, so a name of spaces enables OK; if Init sets the text already
        ' shown, no TextChanged fires and OK keeps its designer state.
        Me.btnOK.Enabled = (Me.txtName.Text.Length > 0)

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub frmEditToleranceClass_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Later moves and resizes are treated as user changes and persisted.
        IsLoading = False
    End Sub

    Private Sub frmEditToleranceClass_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged
        If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmEditToleranceClass_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

#End Region

End Class
End Namespace
