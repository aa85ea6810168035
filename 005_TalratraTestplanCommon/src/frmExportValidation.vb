' Lists the validation errors found before an export and lets the user continue or cancel,
' returning that choice through DialogResult. Window geometry is restored in the constructor and
' saved on later moves and resizes, and IsLoading suppresses saving until Load has fired. Init
' fills the list from the validation results.
Imports Talratra.Testplan.Common.Export
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common
Public Class frmExportValidation

#Region "Attributes, Declarations"

    ''' <summary>
    ''' Stays True until Load, so the geometry restored in the constructor is not saved straight
    ''' back.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler
    Const FORM_NAME As String = "Testplan.ExportValidation"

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

    Public Sub Init(ValidationResultList As List(Of Export.ExportValidationResult))
        For Each ValidationResult In ValidationResultList
            ' Only invalid results add rows. Each of their errors becomes one item that also keeps
            ' its parent result, so a result with three errors yields three rows.
            If (Not ValidationResult.Valid) Then
                Me.lvErrors.Items.AddRange(ValidationResult.ValidationErrors.Select(Function(e) New ExportValidationItem(ValidationResult, e)).ToArray())
            End If
        Next

    End Sub

    Private Sub btnContinue_Click(sender As Object, e As EventArgs) Handles btnContinue.Click
        ' DialogResult is set before Close so that a modal caller can tell continue from cancel;
        ' closing the window any other way does not give OK.
        Me.DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub frmExportValidation_Load(sender As Object, e As EventArgs) Handles Me.Load
        IsLoading = False
    End Sub

    Private Sub frmExportValidation_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    Private Sub frmExportValidation_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' After Load, every resize step saves the geometry; with no handler, nothing is stored.
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub
End Class
End Namespace
