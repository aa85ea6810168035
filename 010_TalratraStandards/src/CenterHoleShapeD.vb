''' <summary>
''' Read-only view of one DIN 332-2 form D centre hole (with thread) from the CenterHoles table.
''' </summary>
Public Class CenterHoleShapeD

    Public ReadOnly Property Name As String
    Public ReadOnly Property Thread As String
    Public ReadOnly Property CoreDrillDiameter As Double
    Public ReadOnly Property CountersinkDiameter As Double
    Public ReadOnly Property ThreadDepth As Double
    Public ReadOnly Property CoreDrillDepth As Double
    ''' <summary>
    ''' The shaft diameters the centre hole is meant for: over ShaftDiameterFrom up to ShaftDiameterTo.
    ''' </summary>
    Public ReadOnly Property ShaftDiameterFrom As Double
    Public ReadOnly Property ShaftDiameterTo As Double

    Friend Sub New(ByVal CenterHoleRow As CenterHoles.CenterHoleShapeDRow)
        Me.Name = CenterHoleRow.Name
        Me.Thread = CenterHoleRow.Thread
        Me.CoreDrillDiameter = CenterHoleRow.CoreDrillDiameter
        Me.CountersinkDiameter = CenterHoleRow.CountersinkDiameter
        Me.ThreadDepth = CenterHoleRow.ThreadDepth
        Me.CoreDrillDepth = CenterHoleRow.CoreDrillDepth
        Me.ShaftDiameterFrom = CenterHoleRow.ShaftDiameterFrom
        Me.ShaftDiameterTo = CenterHoleRow.ShaftDiameterTo
    End Sub

End Class
