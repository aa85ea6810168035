''' <summary>
''' Holds a two-dimensional point as a pair of Double coordinates, starting at (0, 0).
''' </summary>
Public Class DrawingPoint
  Public Property X As Double = 0

  Public Property Y As Double = 0

  Public Sub New()

  End Sub

  Public Sub New(X As Double, Y As Double)
    Me.X = X
    Me.Y = Y
  End Sub
End Class
