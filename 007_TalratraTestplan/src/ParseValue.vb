''' <summary>
''' Holds one number found while scanning text: its trimmed source text, its parsed Double, and the
''' non-numeric text that came before it. Precision is computed on every read by GetDecimalPlaces
''' from the trimmed source text, not from the Double.
''' </summary>
Public Class ParseValue

    Private mStringValue As String
    Private mDoubleValue As Double
    Private mPrefix As String

    Public Sub New(StringValue As String, DoubleValue As Double, Prefix As String)
        mStringValue = Trim(StringValue)
        mDoubleValue = DoubleValue
        mPrefix = Prefix
    End Sub

    Public ReadOnly Property Value As Double
        Get
            Return mDoubleValue
        End Get
    End Property

    Public ReadOnly Property Precision() As Integer
        Get
            Return GetDecimalPlaces(mStringValue)
        End Get
    End Property

    Public ReadOnly Property Prefix As String
        Get
            Return mPrefix
        End Get
    End Property

End Class
