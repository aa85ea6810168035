' Holds the drawing settings for a stamp, each with a default: color, radius, font size, X and Y
' offsets, whether an arrow is drawn and filled, and a line distance. Clone copies all eight
' properties into a new instance, so edits to the copy leave the source unchanged.
Imports System.Drawing

Namespace Talratra.Testplan.Common.TestplanTypes
Public Class StampDefinition

    ''' <summary>
    ''' FromArgb with three arguments makes the default color fully opaque, with alpha 255.
    ''' </summary>
    Public Property Color As Color = System.Drawing.Color.FromArgb(0, 100, 200)
    Public Property Radius As Double = 0.35
    Public Property FontSize As Double = 0.28

    Public Property OffsetX As Double = 0.25
    Public Property OffsetY As Double = 0.5

    Public Property CreateArrow As Boolean = True
    Public Property FillArrow As Boolean = True
    Public Property LineDistance As Double = 0.05

    Public Function Clone() As StampDefinition
        Dim stamp As New StampDefinition
        stamp.Color = Color
        stamp.Radius = Radius
        stamp.FontSize = FontSize
        stamp.OffsetX = OffsetX
        stamp.OffsetY = OffsetY
        stamp.CreateArrow = CreateArrow
        stamp.FillArrow = FillArrow
        stamp.LineDistance = LineDistance
        Return stamp
    End Function
End Class
End Namespace
