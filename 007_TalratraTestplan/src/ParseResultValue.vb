' Holds one named result of parsing dimension text: the value as text, its precision, dimension
' class, optional dimension style, quantity flag and the target it maps to. Everything except
' Tolerance is fixed by a constructor. Tolerance stays Nothing until a later tolerance element is
' read and assigned to it. Readers such as the list row and the pattern evaluation check Tolerance
' for Nothing before using it.
Imports Talratra.Testplan.Common.CommonTolerances

Public Class ParseResultValue

    Private _TargetValue As Talratra.Testplan.Common.TestStep.TestStepValueInfo
    Private _Name As String
    Private _Value As String
    Private _IsQuantity As Boolean
    Private _Precision As Integer
    Private _DimensionClass As EnumDimensionClass
    ''' <summary>
    ''' ParseTolerance reads LinearUnits from this style to convert a length nominal to millimetres
    ''' and back, so it matters only when DimensionClass is Length.
    ''' </summary>
    Private _DimensionStyle As Inventor.DimensionStyle
    Private _Tolerance As ParseResultTolerance

    ''' <summary>
    ''' Short form used for calculated results: IsQuantity becomes False and DimensionStyle Nothing,
    ''' so no unit conversion applies to these values.
    ''' </summary>
    Public Sub New(Name As String, TargetValue As Common.TestStep.TestStepValueInfo, Value As String, Precision As Integer, DimensionClass As EnumDimensionClass)
        Me.New(Name, TargetValue, Value, Precision, False, DimensionClass, Nothing)
    End Sub

    Public Sub New(Name As String, TargetValue As Common.TestStep.TestStepValueInfo, Value As String, Precision As Integer, IsQuantity As Boolean, DimensionClass As EnumDimensionClass, DimensionStyle As Inventor.DimensionStyle)
        _Name = Name
        _TargetValue = TargetValue
        _Value = Value
        _Precision = Precision
        _IsQuantity = IsQuantity
        _DimensionClass = DimensionClass
        _DimensionStyle = DimensionStyle
    End Sub

    Public ReadOnly Property TargetValue As Common.TestStep.TestStepValueInfo
        Get
            Return _TargetValue
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Public ReadOnly Property Value As String
        Get
            Return _Value
        End Get
    End Property

    Public ReadOnly Property IsQuantity As Boolean
        Get
            Return _IsQuantity
        End Get
    End Property

    Public ReadOnly Property Precision As Integer
        Get
            Return _Precision
        End Get
    End Property

    Public ReadOnly Property DimensionClass As EnumDimensionClass
        Get
            Return _DimensionClass
        End Get
    End Property

    Public ReadOnly Property DimensionStyle As Inventor.DimensionStyle
        Get
            Return _DimensionStyle
        End Get
    End Property

    Public Property Tolerance As ParseResultTolerance
        Get
            Return _Tolerance
        End Get
        Set(value As ParseResultTolerance)
            _Tolerance = value
        End Set
    End Property

End Class
