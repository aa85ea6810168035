''' <summary>
''' Holds the ISO fit label and the lower and upper tolerance bounds attached to one parsed value.
''' </summary>
Public Class ParseResultTolerance

    Private _ISO As String

    Public LowerTolerance As Double
    Public UpperTolerance As Double

    Public Property ISO() As String
        Get
            Return _ISO
        End Get
        Set(value As String)
            _ISO = value
        End Set
    End Property

End Class
