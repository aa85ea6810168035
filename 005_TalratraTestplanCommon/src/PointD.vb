' Holds a mutable pair of double X and Y coordinates; the constructor routes both arguments
' through the property setters.
Namespace Talratra.Testplan.Common
Public Class PointD
    Private _X As Double
    Private _Y As Double

    ''' <summary>
    ''' Any Double, including NaN, is stored unchecked.
    ''' </summary>
    Public Sub New(X As Double, Y As Double)
        Me.X = X
        Me.Y = Y
    End Sub
    Public Property X As Double
        Get
            Return _X
        End Get
        Set(ByVal value As Double)
            _X = value
        End Set
    End Property
    Public Property Y As Double
        Get
            Return _Y
        End Get
        Set(ByVal value As Double)
            _Y = value
        End Set
    End Property
End Class
End Namespace
