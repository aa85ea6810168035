''' <summary>
''' Read-only view of one DIN 332-1 form B centre hole (with protective countersink) from the
''' CenterHoles table.
''' </summary>
Public Class CenterHoleShapeB

    Public ReadOnly Property Name As String
    Public ReadOnly Property PilotDiameter As Double
    Public ReadOnly Property CountersinkDiameter As Double
    Public ReadOnly Property ProtectiveCountersinkDiameter As Double

    Friend Sub New(ByVal CenterHoleRow As CenterHoles.CenterHoleShapeBRow)
        Me.Name = CenterHoleRow.Name
        Me.PilotDiameter = CenterHoleRow.PilotDiameter
        Me.CountersinkDiameter = CenterHoleRow.CountersinkDiameter
        Me.ProtectiveCountersinkDiameter = CenterHoleRow.ProtectiveCountersinkDiameter
    End Sub

End Class
