' A dialog for editing a pattern calculation. Init fills the controls from a calculation and a
' list of selectable values. Save writes the control contents back into a calculation. The OK and
' Cancel buttons only set the dialog result and never call Save, so the caller writes the data
' back after OK. Choosing a target value refills the fixed-value list from that value's display
' type helper. The window's size and position are restored in the constructor and saved on each
' later move or resize.
Imports Talratra.Testplan.Common

Public Class frmPatternCalculation
    ''' <summary>
    ''' Stays True until Load, so moves and resizes caused by restoring settings in the constructor
    ''' are not saved back.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Common.Forms.SettingsHandler
    Const FORM_NAME As String = "Inventor.PatternCalculation"

    Public Sub New()
        InitializeComponent()
        Icon = My.Resources.logo

        ' The handler may be Nothing; every use checks for it, and the window then keeps its
        ' designer layout and saves nothing.
        mFormSettingsHandler = SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Public Sub Init(ValueList As List(Of TestStep.TestStepValueInfo))
        ' Clear all controls
        cmbTargetValue.Items.Clear()
        ' Add undefined element
        cmbTargetValue.Items.Add(My.Resources.frmPatternElement_TargetValue_Undefined)
        cmbTargetValue.Items.AddRange(ValueList.ToArray)
        ' Items.Clear resets the index to -1, so setting 0 raises SelectedIndexChanged, which
        ' empties and disables the fixed-value list.
        cmbTargetValue.SelectedIndex = 0
    End Sub

    Public Sub Init(Calculation As PatternCalculationInfo, ValueList As List(Of TestStep.TestStepValueInfo))
        Init(ValueList)
        ' Set data
        txtName.Text = Calculation.Name
        txtValuePattern.Text = Calculation.ValuePattern
        txtISOPattern.Text = Calculation.ISOPattern
        txtLowerTolerancePattern.Text = Calculation.LowerTolerancePattern
        txtUpperTolerancePattern.Text = Calculation.UpperTolerancePattern
        txtPrecisionPattern.Text = Calculation.PrecisionPattern
        If Calculation.TargetValue IsNot Nothing Then
            ' Selecting the target raises SelectedIndexChanged, which fills cmbFixedValue; that
            ' must happen before a fixed value is selected below.
            cmbTargetValue.SelectedItem = Calculation.TargetValue
            If Calculation.TargetValue.DisplayTypeHelper IsNot Nothing Then
                ' FixedValue is stored as a number that the helper maps to a list item; Save maps
                ' it back with GetTypeIndex.
                Dim FixedValue As Object = Calculation.TargetValue.DisplayTypeHelper.GetValueByType(Calculation.FixedValue)
                If FixedValue IsNot Nothing Then
                    cmbFixedValue.SelectedItem = FixedValue
                Else
                    cmbFixedValue.SelectedIndex = 0
                End If
            End If
        End If
    End Sub

    Public Sub Save(Calculation As PatternCalculationInfo)
        Calculation.Name = txtName.Text
        Calculation.ValuePattern = txtValuePattern.Text
        Calculation.ISOPattern = txtISOPattern.Text
        Calculation.LowerTolerancePattern = txtLowerTolerancePattern.Text
        Calculation.UpperTolerancePattern = txtUpperTolerancePattern.Text
        Calculation.PrecisionPattern = txtPrecisionPattern.Text
        ' FixedValue is written only while its list is enabled, which requires the target to have
        ' a display type helper; otherwise it keeps its previous content.
        If cmbTargetValue.SelectedIndex > 0 Then
            Calculation.TargetValue = cmbTargetValue.SelectedItem
            If cmbFixedValue.Enabled Then
                Calculation.FixedValue = Calculation.TargetValue.DisplayTypeHelper.GetTypeIndex(cmbFixedValue.SelectedItem)
            End If
        Else
            ' With the placeholder selected, the target is cleared and FixedValue is reset to 0.
            Calculation.TargetValue = Nothing
            Calculation.FixedValue = 0
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub cmbTargetValue_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTargetValue.SelectedIndexChanged
        ' Cleared and disabled first, so the placeholder or a value without a helper leaves an
        ' empty, disabled list.
        cmbFixedValue.Items.Clear()
        cmbFixedValue.Enabled = False
        If cmbTargetValue.SelectedIndex > 0 Then
            Dim Value As TestStep.TestStepValueInfo = cmbTargetValue.SelectedItem
            If Value.DisplayTypeHelper IsNot Nothing Then
                cmbFixedValue.Enabled = True
                cmbFixedValue.Items.AddRange(Value.DisplayTypeHelper.ValueList.Cast(Of Object).ToArray)
                ' Guards an empty helper list, since setting SelectedIndex 0 on an empty ComboBox
                ' throws.
                If cmbFixedValue.Items.Count > 0 Then
                    cmbFixedValue.SelectedIndex = 0
                End If
            End If
        End If
    End Sub

    Private Sub frmPatternCalculation_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' From here on, SizeChanged and LocationChanged persist the window settings.
        IsLoading = False
    End Sub

    Private Sub frmPatternCalculation_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the same window settings as the resize handler.
    ''' </summary>
    Private Sub frmPatternCalculation_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub
End Class
