' Dialog for editing a NominalValue through the embedded uctValue control. A caller constructs it
' with an optional SettingsHandler, calls Init with the dimension, unit and deviation type lists,
' fills the control from a NominalValue with DisplayData, shows the dialog, and on OK writes the
' input back with SaveData. The OK button follows the control's validation result, and window
' position and size are restored under FORM_NAME and saved on later moves and resizes.
Imports Talratra.Testplan.Common.Units
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common.TestStep
Public Class frmValue
    ''' <summary>
    ''' Remains True until Load, so moves and resizes caused by restoring settings in the
    ''' constructor are not written back.
    ''' </summary>
    Private IsLoading As Boolean = True

    Private mFormSettingsHandler As SettingsHandler
    Const FORM_NAME As String = "Testplan.Value"

    Sub New(FormSettingsHandler As SettingsHandler)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Icon = My.Resources.logo

        mFormSettingsHandler = FormSettingsHandler
        If Not mFormSettingsHandler Is Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

        AddHandler Me.uctValue.DataValidated, AddressOf Value_DataValidated
    End Sub

    Public Sub Init(ByVal DimensionTypes As List(Of DimensionTypeInfo), ByVal ActivateDimensionType As Boolean, ByVal UnitList As List(Of Unit), ReferenceValueAvailable As Boolean, ByVal DeviationTypes As List(Of DeviationTypeInfo))
        ' The control takes DeviationTypes before ReferenceValueAvailable and also receives the
        ' settings handler, which may be Nothing.
        uctValue.Init(DimensionTypes, ActivateDimensionType, UnitList, DeviationTypes, ReferenceValueAvailable, mFormSettingsHandler)
    End Sub

    Public Sub DisplayData(ByVal CurrentValue As NominalValue)
        uctValue.DisplayData(CurrentValue)
    End Sub

    ''' <summary>
    ''' Copies the control's input into the given object rather than returning a new one.
    ''' </summary>
    Public Sub SaveData(ByVal CurrentValue As NominalValue)
        uctValue.SaveData(CurrentValue)
    End Sub

    Private Sub Value_DataValidated()
        btnOK.Enabled = uctValue.ValidatorResult.Valid

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmValue_Load(sender As Object, e As EventArgs) Handles Me.Load
        IsLoading = False
    End Sub

    Private Sub frmValue_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading Then
            If Not mFormSettingsHandler Is Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    Private Sub frmValue_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading Then
            If Not mFormSettingsHandler Is Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

End Class
End Namespace
