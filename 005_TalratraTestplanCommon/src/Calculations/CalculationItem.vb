' Wraps a CalculationDefinition as a list view row that shows the calculation's name.
Imports Talratra.Testplan.Common.Calculations

Namespace Talratra.Testplan.Common.Calculations

    Public Class CalculationItem
        Inherits System.Windows.Forms.ListViewItem

        Private _Calculation As CalculationDefinition

        Public Sub New(Calculation As CalculationDefinition)

            _Calculation = Calculation

            RefreshData()

        End Sub

        Public ReadOnly Property Calculation As CalculationDefinition
            Get
                Return _Calculation
            End Get
        End Property

        ''' <summary>
        ''' The row text is set only here and in the constructor, so call this again after the name
        ''' changes.
        ''' </summary>
        Public Sub RefreshData()

            Me.Text = Calculation.Name

        End Sub

    End Class

End Namespace
