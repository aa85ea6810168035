Imports Talratra.Testplan.Common.Symbols

Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' Edits the feature control frame of a TestStepGeometricTolerance. The symbol is picked from
    ''' the geometric tolerance symbols.
    ''' </summary>
    Public Class uctGeometricTolerance
        Inherits TestStepControl

        ''' <summary>
        ''' Every field of the frame is held as plain text and copied to and from the step
        ''' unchanged.
        ''' </summary>
        Private txtSymbol, txtTolerance1, txtTolerance2, txtDatum1, txtDatum2, txtDatum3, txtNotes As TextBox

        Public Sub New(FormSettingsHandler As Forms.SettingsHandler)
            MyBase.New(FormSettingsHandler)
            ' The box is read-only, so the symbol text changes only through SelectSymbol or
            ' ShowStep.
            txtSymbol = New TextBox With {.ReadOnly = True}
            ' This also fires when ShowStep fills in a different symbol, because programmatic Text
            ' changes raise TextChanged.
            AddHandler txtSymbol.TextChanged, Sub() Changed = True
            Dim button As New Button With {.Text = "...", .Width = 28}
            AddHandler button.Click, AddressOf SelectSymbol
            AddRow("Symbol", txtSymbol, button)
            txtTolerance1 = AddText("Tolerance 1")
            txtTolerance2 = AddText("Tolerance 2")
            txtDatum1 = AddText("Datum 1")
            txtDatum2 = AddText("Datum 2")
            txtDatum3 = AddText("Datum 3")
            txtNotes = AddText("Notes")
        End Sub

        Private Sub SelectSymbol()
            ' Using disposes the dialog whether or not a symbol was picked.
            Using form As New frmSelectSymbol(FormSettingsHandler)
                ' Only symbols of the GeometricToleranceStandard class are offered.
                form.Init(SymbolInfo.GetSymbolByClass(EnumSymbolClass.GeometricToleranceStandard))
                ' Only the symbol's Placeholder string is kept. Cancel, or OK with no selection,
                ' leaves the current symbol text as it is.
                If form.ShowDialog(Me) = DialogResult.OK AndAlso form.SelectedSymbol IsNot Nothing Then txtSymbol.Text = form.SelectedSymbol.Placeholder
            End Using
        End Sub

        Protected Overrides Sub ShowStep(TestStep As TestStepBase)
            Dim gtol = CType(TestStep, TestStepGeometricTolerance)
            ' No NominalValue rows are used here, so ShowStep never calls ShowValues.
            txtSymbol.Text = gtol.Symbol
            txtTolerance1.Text = gtol.Tolerance1
            txtTolerance2.Text = gtol.Tolerance2
            txtDatum1.Text = gtol.Datum1
            txtDatum2.Text = gtol.Datum2
            txtDatum3.Text = gtol.Datum3
            txtNotes.Text = gtol.Notes
        End Sub

        Public Overrides Sub SaveData(CurrentTestStep As TestStepBase)
            Dim gtol = CType(CurrentTestStep, TestStepGeometricTolerance)
            ' The text is stored without any checks, so empty boxes save empty strings.
            gtol.Symbol = txtSymbol.Text
            gtol.Tolerance1 = txtTolerance1.Text
            gtol.Tolerance2 = txtTolerance2.Text
            gtol.Datum1 = txtDatum1.Text
            gtol.Datum2 = txtDatum2.Text
            gtol.Datum3 = txtDatum3.Text
            gtol.Notes = txtNotes.Text
        End Sub
    End Class
End Namespace
