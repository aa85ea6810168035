' Edits a calculation definition (name, formula and result type) in a dialog and lets the user
' test the formula against sample values. The constructor restores the window layout and fills the
' result-type and function lists. Init stores the export type and lists its values, and must run
' before the formula is edited, because resolving formula parameters reads that stored export
' type. Each formula edit rebuilds the test values and their grid rows. The parse button evaluates
' the formula with those values, and Save copies the edited fields back into a definition.
Imports DevExpress.XtraVerticalGrid.Rows
Imports System.ComponentModel
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Common.Export
Imports DevExpress.XtraVerticalGrid

Namespace Talratra.Testplan.Common.Calculations
Public Class frmCalculation
    ''' <summary>
    ''' Stays True until the Load event, so the moves and resizes from restoring the window layout
    ''' in the constructor are not written straight back to the settings.
    ''' </summary>
    Private IsLoading As Boolean = True
    Dim mFormSettingsHandler As Forms.SettingsHandler
    Const FORM_NAME As String = "Testplan.Calculation"
    ''' <summary>
    ''' Kept between formula edits so that values the user already entered for a parameter survive
    ''' when the formula text changes.
    ''' </summary>
    Private mTestValues As List(Of TestValue) = New List(Of TestValue) ' List of Testvalues depending on the formula
    Private mExportType As ExportTypeInfo

    Public Sub New(FormSettingsHandler As Forms.SettingsHandler)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = Global.My.Resources.Resources.logo
        ' Save the handler reference to persist form layout
        mFormSettingsHandler = FormSettingsHandler
        ' Restores the last settings from the XML file
        If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)

        cmbResultType.Items.Clear()
        cmbResultType.Items.AddRange(ResultTypeInfo.List.ToArray)
        ' Assumes ResultTypeInfo.List is not empty, because setting index 0 on an empty ComboBox
        ' throws.
        cmbResultType.SelectedIndex = 0

        ' Grid edits are pushed back into the matching TestValue, so later parses use the edited
        ' numbers.
        AddHandler Me.gridTestValues.CellValueChanged, AddressOf Grid_ValueChanged

        ' Fill functions listbox
        Me.lbFunctions.Items.AddRange(FunctionInfo.GetList.ToArray)
    End Sub

    ''' <summary>
    ''' Init calculation
    ''' </summary>
    ''' <param name="ExportType">The ExportTyp for this calculation</param>
    Public Sub Init(ExportType As ExportTypeInfo)
        mExportType = ExportType

        ' Fill values listbox
        Me.lbValues.Items.Clear()
        ' Calculation-type values are left out of the clickable list only. A name typed into the
        ' formula is still looked up among all export values in UpdateTestValues.
        ExportType.Values.Where(Function(v) v.ValueType <> EnumExportValueType.Calculation).ToList.ForEach(Sub(v) lbValues.Items.Add(New ValueItem(v)))
    End Sub

    ''' <summary>
    ''' Init calculation
    ''' </summary>
    ''' <param name="Calculation">The calculation definition that should be edited</param>
    Public Sub Init(Calculation As CalculationDefinition)
        ' Runs first so mExportType is set before assigning txtFormula.Text below, which raises
        ' TextChanged and resolves parameters against it.
        Init(Calculation.ExportType)
        Me.txtName.Text = Calculation.Name
        Me.txtFormula.Text = Calculation.Formula
        Me.cmbResultType.SelectedItem = ResultTypeInfo.GetByType(Calculation.ResultType)
    End Sub

    Public Sub Save(Calculation As CalculationDefinition)
        Calculation.Name = Me.txtName.Text
        Calculation.Formula = Me.txtFormula.Text
        ' Relies on every combo item being a ResultTypeInfo, which holds because the constructor
        ' fills the combo only from ResultTypeInfo.List.
        Calculation.ResultType = CType(Me.cmbResultType.SelectedItem, ResultTypeInfo).ResultType
    End Sub

    Private Sub UpdateButtonStatus()
        ' Whitespace counts as content, so a name of a single space enables OK.
        Me.btnOK.Enabled = Me.txtFormula.Text.Length > 0 AndAlso Me.txtName.Text.Length > 0
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Setting DialogResult before Close lets the caller of ShowDialog see which button closed
        ' the form.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmCalculation_Load(sender As Object, e As EventArgs) Handles Me.Load
        IsLoading = False
    End Sub

    Private Sub frmCalculation_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            ' Saves the current user settings to the XML file
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmCalculation_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            ' Saves the current user settings to the XML file
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        UpdateButtonStatus()
    End Sub

    Private Sub txtFormula_TextChanged(sender As Object, e As EventArgs) Handles txtFormula.TextChanged
        UpdateButtonStatus()
        ' Rebuilds test values on every keystroke, so the grid always matches the parameters
        ' currently in the formula.
        UpdateTestValues()
    End Sub

    Private Sub lbValues_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbValues.MouseDoubleClick
        ' Get item
        Dim index As Integer = lbValues.IndexFromPoint(e.Location)

        ' IndexFromPoint returns -1 when the double-click is not on an item, and such clicks are
        ' ignored.
        If index >= 0 AndAlso index <= lbValues.Items.Count - 1 Then
            Dim Item As ValueItem = lbValues.Items(index)
            ' Paste replaces the current selection at the caret, and the resulting TextChanged
            ' refreshes the test values.
            txtFormula.Paste(Item.Value.CalculationShortName)
        End If
    End Sub

    Private Sub lbFunctions_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbFunctions.MouseDoubleClick
        ' Get item
        Dim index As Integer = Me.lbFunctions.IndexFromPoint(e.Location)

        If index >= 0 AndAlso index <= lbFunctions.Items.Count - 1 Then
            Dim Item As FunctionInfo = lbFunctions.Items(index)
            txtFormula.Paste(Item.Placeholder)
        End If
    End Sub

    Private Sub Grid_ValueChanged(sender As Object, e As DevExpress.XtraVerticalGrid.Events.CellValueChangedEventArgs)
        ' The cast holds because UpdateTestValues adds only TestValueEditorRow rows to this grid.
        CType(e.Row, TestValueEditorRow).Save()
    End Sub

    ''' <summary>
    ''' Update the testvalues in the grid an the test result
    ''' </summary>
    Private Sub UpdateTestValues()
        ' Reset state
        lblTestResult.Text = "Formula is valid."
        ' Starts as valid, and any parameter that cannot be resolved below switches it to the
        ' error state.
        pibState.Image = My.Resources.tick

        ' Get parameters from formula
        Dim Params As List(Of String) = CalculationSolver.GetParametersFromFormula(txtFormula.Text)

        ' For each Params look if there is an existing Testvalue, if not create new one
        Dim NewTestValues As New List(Of TestValue)
        ' Example: with params A, a, X, where A already has a test value, A is reused, a is
        ' skipped as a case-insensitive duplicate, and X, matching no export value, flags the
        ' formula invalid while the loop carries on.
        For Each Param In Params
            Dim tv As TestValue = NewTestValues.FirstOrDefault(Function(v) String.Equals(v.ExportValue.CalculationShortName, Param, StringComparison.OrdinalIgnoreCase))
            If tv Is Nothing Then
                ' Reusing the previous TestValue keeps its entered value. Parameters no longer in
                ' the formula are dropped when the list is replaced.
                tv = mTestValues.FirstOrDefault(Function(v) String.Equals(v.ExportValue.CalculationShortName, Param, StringComparison.OrdinalIgnoreCase))
                If tv IsNot Nothing Then
                    NewTestValues.Add(tv)
                Else
                    ' Try find associated export value
                    Dim ev As ExportValueBase = mExportType.Values.FirstOrDefault(Function(v) String.Equals(v.CalculationShortName, Param, StringComparison.OrdinalIgnoreCase))
                    If ev Is Nothing Then
                        ' No Testvalue found, set formula to invalid
                        lblTestResult.Text = My.Resources.Notifcation_InvalidValues
                        pibState.Image = My.Resources.exclamation_circle
                    Else
                        tv = New TestValue(ev)
                        NewTestValues.Add(tv)
                    End If
                End If
            End If
        Next

        ' Save the new test values back
        mTestValues = NewTestValues

        ' Redraw Grid
        gridTestValues.Rows.Clear()
        ' Rows are recreated in the order in which parameters were first resolved.
        mTestValues.ForEach(Sub(tv) gridTestValues.Rows.Add(New TestValueEditorRow(tv, gridTestValues)))
    End Sub

    Private Sub btnParse_Click(sender As Object, e As EventArgs) Handles btnParse.Click
        ' Any exception from building or evaluating the expression is shown in the label rather
        ' than escaping the click handler.
        Try
            ' Parse the expression
            Dim Expression = CalculationSolver.CreateExpression(txtFormula.Text, mTestValues)

            ' Syntax errors are reported without evaluating. On success, the valid message has
            ' {VALUE} replaced by the evaluated result.
            If Expression.HasErrors Then
                lblTestResult.Text = My.Resources.Notification_FormulaError & " " & Expression.Error
                pibState.Image = My.Resources.exclamation_circle
            Else
                ' Evaluate the result
                Dim Result = Expression.Evaluate

                ' Check if the result type fits
                If Not CalculationSolver.CheckResultType(CType(cmbResultType.SelectedItem, ResultTypeInfo).ResultType, Result) Then
                    ' Evaluation succeeded, but CheckResultType rejected the result for the result
                    ' type chosen in the combo.
                    lblTestResult.Text = My.Resources.Notification_TypeMissmatch
                    pibState.Image = My.Resources.exclamation_circle
                Else
                    ' Everything fine!!
                    lblTestResult.Text = My.Resources.Notification_FormulaValid.Replace("{VALUE}", Result.ToString)
                    pibState.Image = My.Resources.tick
                End If
            End If
        Catch ex As Exception
            lblTestResult.Text = My.Resources.Notification_FormulaError & " " & ex.Message
            pibState.Image = My.Resources.exclamation_circle
        End Try
    End Sub
End Class
End Namespace
