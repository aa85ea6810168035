Namespace Talratra.Testplan.Common.CommonTolerances
    ''' <summary>
    ''' Edits one row of a precision-based tolerance set: the number of decimal places and the
    ''' symmetric deviation that belongs to it.
    ''' </summary>
    Public Class frmEditPrecisionRow
        Inherits Form

        ''' <summary>
        ''' True until Load runs, so the moves and resizes caused by building the form and restoring
        ''' its settings are not saved back as user changes.
        ''' </summary>
        Private IsLoading As Boolean = True
        Private mFormSettingsHandler As Forms.SettingsHandler
        Private Const FORM_NAME As String = "Testplan.EditPrecisionRow"

        ''' <summary>
        ''' Minimum stays at the default 0, so a row covers 0 to 8 decimal places.
        ''' </summary>
        Private numPrecision As New NumericUpDown With {.Maximum = 8, .Dock = DockStyle.Fill}
        ''' <summary>
        ''' Eight decimal places match the highest precision; with Minimum 0 the field holds only
        ''' the non-negative magnitude, which the deviation lookup negates for the lower side.
        ''' </summary>
        Private numDeviation As New NumericUpDown With {.DecimalPlaces = 8, .Maximum = 10000, .Dock = DockStyle.Fill}
        Private WithEvents btnOK As New Button With {.Text = "OK", .Anchor = AnchorStyles.Right}
        ''' <summary>
        ''' Cancel closes the modal dialog through its DialogResult alone; OK sets DialogResult in
        ''' its Click handler instead.
        ''' </summary>
        Private WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

        Public Sub New(FormSettingsHandler As Forms.SettingsHandler)
            Text = "Precision row"
            Icon = My.Resources.logo
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Size(300, 110)
            ' Enter clicks btnOK and Escape clicks btnCancel.
            AcceptButton = btnOK
            CancelButton = btnCancel
            Dim tlp As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .RowCount = 3, .Padding = New Padding(6)}
            tlp.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
            tlp.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
            tlp.Controls.Add(New Label With {.Text = "Precision", .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, 0)
            tlp.Controls.Add(numPrecision, 1, 0)
            tlp.Controls.Add(New Label With {.Text = "Deviation", .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, 1)
            tlp.Controls.Add(numDeviation, 1, 1)
            tlp.Controls.Add(btnOK, 0, 2)
            tlp.Controls.Add(btnCancel, 1, 2)
            Controls.Add(tlp)

            mFormSettingsHandler = FormSettingsHandler
            ' Restoring happens while IsLoading is still True, so the size and location it sets do
            ' not trigger a save.
            If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End Sub

        ''' <summary>
        ''' Both values must lie within the fields' ranges (0 to 8, 0 to 10000), or setting Value
        ''' throws.
        ''' </summary>
        Public Sub Init(Precision As Integer, Deviation As Double)
            numPrecision.Value = Precision
            numDeviation.Value = CDec(Deviation)
        End Sub

        Public ReadOnly Property Precision As Integer
            Get
                Return CInt(numPrecision.Value)
            End Get
        End Property

        Public ReadOnly Property Deviation As Double
            Get
                Return CDbl(numDeviation.Value)
            End Get
        End Property

        Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
            DialogResult = DialogResult.OK
            Close()
        End Sub

        Private Sub frmEditPrecisionRow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            IsLoading = False
        End Sub

        ''' <summary>
        ''' Although named for ResizeEnd, this handler runs on every move and resize, saving the
        ''' window settings each time once the form has loaded.
        ''' </summary>
        Private Sub frmEditPrecisionRow_ResizeEnd(sender As Object, e As EventArgs) Handles MyBase.LocationChanged, MyBase.SizeChanged
            If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End Sub
    End Class
End Namespace
