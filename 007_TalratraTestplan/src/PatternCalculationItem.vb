''' <summary>
''' Shows a calculation as a list row with its name, value pattern and target display name. The
''' constructor creates both subitem cells before RefreshData writes into them. When no target is
''' set, a refresh leaves the target cell's text unchanged.
''' </summary>
Public Class PatternCalculationItem
    Inherits Windows.Forms.ListViewItem

    Private mCalculation As PatternCalculationInfo

    Public Sub New(Calculation As PatternCalculationInfo)
        mCalculation = Calculation
        Me.Text = ""
        Me.SubItems.Add("")
        Me.SubItems.Add("")
        RefreshData()
    End Sub

    Public ReadOnly Property Calculation As PatternCalculationInfo
        Get
            Return mCalculation
        End Get
    End Property

    Public Sub RefreshData()

        Me.Text = Calculation.Name
        Me.SubItems(1).Text = Calculation.ValuePattern
        If Calculation.TargetValue IsNot Nothing Then
            Me.SubItems(2).Text = Calculation.TargetValue.DisplayName
        End If

    End Sub

End Class
