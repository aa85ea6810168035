' Dialog for entering a reference value and its unit, with all input handled by the embedded
' uctValue control. A caller constructs it with an optional SettingsHandler, calls Init with the
' selectable units, then DisplayData with the current value, precision and unit, shows it, and
' reads ReferenceValue and ReferenceUnit once the result is OK. The OK button follows the
' control's validation result, and the window's position and size are restored under FORM_NAME at
' construction and saved again on later moves and resizes.
Imports Talratra.Testplan.Common.Units
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common.TestStep
Public Class frmReferenceValue
    ''' <summary>
    ''' Stays True until Load, so bound changes made while restoring settings in the constructor are
    ''' not saved back.
    ''' </summary>
    Private IsLoading As Boolean = True

    Private mFormSettingsHandler As SettingsHandler
    Const FORM_NAME As String = "Testplan.ReferenceValue"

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

    Public Sub Init(ByVal UnitList As List(Of Unit))
        Me.uctValue.Init(UnitList)
    End Sub

    Public Sub DisplayData(ByVal CurrentValue As Double, ByVal CurrentPrecision As Integer, ByVal CurrentUnit As Unit)
        uctValue.DisplayData(CurrentValue, CurrentPrecision, CurrentUnit)
    End Sub

    Public ReadOnly Property ReferenceValue As Double
        Get
            Return uctValue.ReferenceValue
        End Get
    End Property

    Public ReadOnly Property ReferenceUnit As Unit
        Get
            Return uctValue.Unit
        End Get
    End Property

    Private Sub Value_DataValidated()
        ' Raised by uctValue after validation; invalid input disables OK, so only validated values
        ' can be confirmed.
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
