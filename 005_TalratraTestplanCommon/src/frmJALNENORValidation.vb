' Shows the outcome of a save validation in a dialog. Init picks the heading from the result type
' and lists the validation results. The window's position and size are restored when the form is
' built. Later moves and resizes are saved, but only after Load has cleared IsLoading, so the
' restore is not written back. The OK button closes the dialog with DialogResult.OK.
Imports Talratra.Testplan.Common.JALNENOR

Namespace Talratra.Testplan.Common
Public Class frmJALNENORValidation

    ''' <summary>
    ''' Stays True until Load runs, so the move and resize events caused by restoring the window
    ''' settings in the constructor do not save them again.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler
    Private Const FORM_NAME As String = "Testplan.JALNENORValidation"

    Public Sub New(ByVal FormSettingsHandler As Forms.SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = My.Resources.logo
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)

    End Sub

    Public Sub Init(SaveResult As SaveResult)

        ' Every result type other than SuccessWithWarning gets the failure heading.
        If SaveResult.ResultType = EnumSaveResultType.SuccessWithWarning Then
            lblHeading.Text = My.Resources.JALNENOR_SuccessWithWarnings
        Else
            lblHeading.Text = My.Resources.JALNENOR_ValidationFailed
        End If

        ' Adds one list item per validation result, in the order of ValidationResults. The list is
        ' not cleared first, so calling Init twice appends the results again.
        lvErrors.Items.AddRange(SaveResult.ValidationResults.Select(Function(e) New JALNENORValidationItem(e)).ToArray())

    End Sub

#Region "Events"

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub frmExportValidation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    Private Sub frmExportValidation_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' Skips saving while the form is still being built and restored.
        If IsLoading Then Exit Sub
        If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
    End Sub

    Private Sub frmExportValidation_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If IsLoading Then Exit Sub
        If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
    End Sub
#End Region

End Class
End Namespace
