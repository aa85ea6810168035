Imports Talratra.Testplan.Common.Units

Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' Edits a reference value and its unit.
    ''' </summary>
    Public Class uctReferenceValue
        Inherits UserControl

        ''' <summary>
        ''' Raised after each text change, once ValidatorResult has been recomputed.
        ''' </summary>
        Public Event DataValidated()

        Private ReadOnly txtValue As New TextBox With {.Dock = DockStyle.Fill}
        Private ReadOnly cmbUnit As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Right, .Width = 80}

        Public Sub New()
            Controls.Add(txtValue)
            Controls.Add(cmbUnit)
            ' Every edit of the text revalidates it, whether typed or set by DisplayData.
            AddHandler txtValue.TextChanged, Sub() Validate()
        End Sub

        ''' <summary>
        ''' Holds a default result until the text first changes.
        ''' </summary>
        Public Property ValidatorResult As New ValidatorResult

        Public Sub Init(UnitList As List(Of Unit))
            ' The units are appended, so a second call lists them twice.
            cmbUnit.Items.AddRange(UnitList.ToArray())
        End Sub

        Public Sub DisplayData(Value As Double, Precision As Integer, Unit As Unit)
            ' With Value 2.5 and Precision 3, the format "F3" gives "2.500" in the current
            ' culture.
            txtValue.Text = Value.ToString("F" & Precision)
            cmbUnit.SelectedItem = Unit
        End Sub

        Public ReadOnly Property ReferenceValue As Double
            Get
                Dim d As Double
                ' Text that cannot be parsed yields 0, because TryParse sets d to 0 on failure.
                Double.TryParse(txtValue.Text, d)
                Return d
            End Get
        End Property

        Public ReadOnly Property Unit As Unit
            Get
                ' Nothing when no unit is selected.
                Return TryCast(cmbUnit.SelectedItem, Unit)
            End Get
        End Property

        ''' <summary>
        ''' Shadows hides the inherited Control.Validate inside this class.
        ''' </summary>
        Private Shadows Sub Validate()
            Dim d As Double
            ' Parsable text gives a default result; any other text gives a result built with 1.
            ValidatorResult = If(Double.TryParse(txtValue.Text, d), New ValidatorResult(), New ValidatorResult(1))
            RaiseEvent DataValidated()
        End Sub
    End Class
End Namespace
