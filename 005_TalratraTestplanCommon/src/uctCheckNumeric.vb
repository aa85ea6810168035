Namespace Talratra.Testplan.Common
    ''' <summary>
    ''' A number that only counts while its check box is ticked. The number box is enabled with the
    ''' check box.
    ''' </summary>
    Public Class uctCheckNumeric
        Inherits UserControl

        ''' <summary>
        ''' WithEvents lets chkActive_CheckedChanged attach through Handles.
        ''' </summary>
        Private WithEvents chkActive As New CheckBox With {.AutoSize = True, .Dock = DockStyle.Left}
        ''' <summary>
        ''' Starts disabled to match the unticked check box.
        ''' </summary>
        Private numValue As New NumericUpDown With {.Dock = DockStyle.Fill, .Enabled = False}

        Public Event CheckChanged()

        Public Sub New()
            Height = numValue.Height
            ' numValue is added first so that chkActive, added later, is docked first on the left
            ' and the number box fills the rest.
            Controls.Add(numValue)
            Controls.Add(chkActive)
        End Sub

        Public Property Checked As Boolean
            Get
                Return chkActive.Checked
            End Get
            Set(value As Boolean)
                chkActive.Checked = value
            End Set
        End Property

        ''' <summary>
        ''' A value outside Minimum and Maximum is brought into that range.
        ''' </summary>
        Public Property Value As Integer
            Get
                ' The number is returned even while unticked; callers read Checked to know whether
                ' it counts.
                Return CInt(numValue.Value)
            End Get
            Set(value As Integer)
                ' Clamped because NumericUpDown does not take a value outside its range: with
                ' Minimum 0 and Maximum 100, setting 150 stores 100.
                numValue.Value = Math.Max(numValue.Minimum, Math.Min(numValue.Maximum, value))
            End Set
        End Property

        Public Property Minimum As Integer
            Get
                Return CInt(numValue.Minimum)
            End Get
            Set(value As Integer)
                numValue.Minimum = value
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return CInt(numValue.Maximum)
            End Get
            Set(value As Integer)
                numValue.Maximum = value
            End Set
        End Property

        Private Sub chkActive_CheckedChanged(sender As Object, e As EventArgs) Handles chkActive.CheckedChanged
            ' Keeps the number box enabled exactly while ticked, then tells the owner.
            numValue.Enabled = chkActive.Checked
            RaiseEvent CheckChanged()
        End Sub
    End Class
End Namespace
