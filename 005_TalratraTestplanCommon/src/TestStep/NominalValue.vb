Imports Talratra.Testplan.Common.Units

Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' A nominal dimension: its value, unit, display precision and tolerance deviation.
    ''' </summary>
    Public Class NominalValue

        ''' <summary>
        ''' Angles get the default angle unit, Other has no unit, and every other type gets the
        ''' default length unit.
        ''' </summary>
        Public Sub New(ValueType As EnumDimensionType)
            Me.ValueType = ValueType
            ' Reading UnitList first sets the default units.
            Dim units = Unit.UnitList
            Select Case ValueType
                Case EnumDimensionType.Angle
                    Me.Unit = Unit.DefaultAngleUnit
                Case EnumDimensionType.Other
                    Me.Unit = Nothing
                Case Else
                    Me.Unit = Unit.DefaultLengthUnit
            End Select
        End Sub

        ''' <summary>
        ''' Nullable, but it starts at 0 rather than Nothing.
        ''' </summary>
        Public Property Value As Double? = 0
        Public Property ValueType As EnumDimensionType
        Public Property Unit As Unit
        Public Property Precision As Integer = 3
        Public Property Deviation As New Deviation

        ''' <summary>
        ''' The Unit reference is shared, not copied. Deviation is copied into the target's own
        ''' instance.
        ''' </summary>
        Public Sub CopyTo(Target As NominalValue)
            Target.Value = Value
            Target.Precision = Precision
            Target.Unit = Unit
            Target.ValueType = ValueType
            Deviation.CopyTo(Target.Deviation)
        End Sub

        ''' <summary>
        ''' Unit is compared by reference.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, NominalValue)
            Return other IsNot Nothing AndAlso Value.Equals(other.Value) AndAlso Precision = other.Precision AndAlso
                   Unit Is other.Unit AndAlso ValueType = other.ValueType AndAlso Deviation.Equals(other.Deviation)
        End Function
    End Class
End Namespace
