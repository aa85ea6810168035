Imports Talratra.Standards
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.Units

Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' Describes the tolerance of a nominal value: ISO fit text, explicit lower and upper values,
    ''' or a reference value used for tolerance-table lookups.
    ''' </summary>
    Public Class Deviation
        Public Property ISODeviation As String = ""
        Public Property Precision As Integer = 3
        Public Property DeviationType As EnumDeviationType
        Public Property LowerDeviation As Double?
        Public Property UpperDeviation As Double?
        Public Property ReferenceValue As Double?
        Public Property ReferenceUnit As Unit

        ''' <summary>
        ''' Compares every field that CopyTo copies, so a copy equals its source.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim item = TryCast(obj, Deviation)
            If item Is Nothing Then Return False
            Return DeviationType = item.DeviationType AndAlso LowerDeviation.Equals(item.LowerDeviation) AndAlso
                   UpperDeviation.Equals(item.UpperDeviation) AndAlso String.Equals(ISODeviation, item.ISODeviation) AndAlso
                   Precision = item.Precision AndAlso ReferenceValue.Equals(item.ReferenceValue) AndAlso ReferenceUnit Is item.ReferenceUnit
        End Function

        Public Sub CopyTo(Target As Deviation)
            Target.DeviationType = DeviationType
            Target.LowerDeviation = LowerDeviation
            Target.UpperDeviation = UpperDeviation
            Target.ISODeviation = ISODeviation
            Target.Precision = Precision
            Target.ReferenceUnit = ReferenceUnit
            Target.ReferenceValue = ReferenceValue
        End Sub

        ''' <summary>
        ''' Nothing when there is no explicit deviation and no tolerance class, or for MIN and MAX.
        ''' Otherwise a Double, 0 when nothing matches. Tolerance is "LowerDeviation" or
        ''' "UpperDeviation" (any case); another name also gives Nothing.
        ''' </summary>
        Public Shared Function GetDeviationValueNative(Value As NominalValue, Tolerance As String, DimensionClass As DimensionClassInfo, ToleranceClass As ClassInfo) As Object
            If Value.Deviation.DeviationType = EnumDeviationType.None AndAlso ToleranceClass Is Nothing Then Return Nothing
            If Value.Deviation.DeviationType = EnumDeviationType.MIN OrElse Value.Deviation.DeviationType = EnumDeviationType.MAX Then Return Nothing

            Dim toleranceSet = GetToleranceSet(DimensionClass, ToleranceClass)
            Select Case Tolerance.ToUpperInvariant()
                Case "LOWERDEVIATION"
                    Return GetDeviation(Value, toleranceSet, False)
                Case "UPPERDEVIATION"
                    Return GetDeviation(Value, toleranceSet, True)
            End Select
            Return Nothing
        End Function

        ''' <summary>
        ''' The same result as text: empty where the native value is Nothing, 0 for an unknown
        ''' tolerance name. A deviation taken from a precision-based set follows the nominal value's
        ''' decimal places, every other case the deviation's own precision.
        ''' </summary>
        Public Shared Function GetDeviationValue(Value As NominalValue, Tolerance As String, DimensionClass As DimensionClassInfo, ToleranceClass As ClassInfo) As String
            If Value.Deviation.DeviationType = EnumDeviationType.None AndAlso ToleranceClass Is Nothing Then Return ""
            If Value.Deviation.DeviationType = EnumDeviationType.MIN OrElse Value.Deviation.DeviationType = EnumDeviationType.MAX Then Return ""

            Dim toleranceSet = GetToleranceSet(DimensionClass, ToleranceClass)
            Dim deviation As Double = 0
            Select Case Tolerance.ToUpperInvariant()
                Case "LOWERDEVIATION"
                    deviation = GetDeviation(Value, toleranceSet, False)
                Case "UPPERDEVIATION"
                    deviation = GetDeviation(Value, toleranceSet, True)
            End Select

            If Value.Deviation.DeviationType = EnumDeviationType.None AndAlso toleranceSet IsNot Nothing AndAlso toleranceSet.DefinitionType.Type = EnumSetDefinitionType.PrecisionBased Then
                Return deviation.ToString("N" & Value.Precision)
            End If
            Return deviation.ToString("N" & Value.Deviation.Precision)
        End Function

        ''' <summary>
        ''' The first set of the class that is made for the dimension class, or Nothing.
        ''' </summary>
        Private Shared Function GetToleranceSet(DimensionClass As DimensionClassInfo, ToleranceClass As ClassInfo) As SetInfo
            If ToleranceClass Is Nothing OrElse DimensionClass Is Nothing Then Return Nothing
            Return ToleranceClass.Sets.FirstOrDefault(Function(s) s.DimensionClass.Type = DimensionClass.Type)
        End Function

        ''' <summary>
        ''' The lower or upper deviation in the nominal value's unit. Missing data gives 0.
        ''' </summary>
        Private Shared Function GetDeviation(Value As NominalValue, ToleranceSet As SetInfo, Upper As Boolean) As Double
            Dim deviation As Double = 0
            Select Case Value.Deviation.DeviationType
                Case EnumDeviationType.None
                    If ToleranceSet Is Nothing Then Exit Select
                    ' Angles are not converted; other values go into the set's unit and back when
                    ' both units share a unit class.
                    Dim convert = ToleranceSet.DimensionClass.Type <> EnumDimensionClass.Angle AndAlso ToleranceSet.Unit IsNot Value.Unit AndAlso
                                  ToleranceSet.Unit.UnitClass = Value.Unit.UnitClass
                    Select Case ToleranceSet.DefinitionType.Type
                        Case EnumSetDefinitionType.TableBased
                            Dim nominal = Value.Value.GetValueOrDefault()
                            Dim nominalUnit = Value.Unit
                            ' A positive reference value replaces the nominal for the lookup; an inch
                            ' reference is first converted to mm.
                            If Value.Deviation.ReferenceValue.HasValue AndAlso Value.Deviation.ReferenceValue > 0 Then
                                nominal = Value.Deviation.ReferenceValue.Value
                                If Value.Deviation.ReferenceUnit IsNot Nothing AndAlso Value.Deviation.ReferenceUnit.Unit = "in" Then
                                    nominal = Value.Deviation.ReferenceUnit.ConvertTo(nominal, Unit.GetByUnit("mm"))
                                    nominalUnit = Unit.GetByUnit("mm")
                                End If
                            End If
                            If ToleranceSet.DimensionClass.Type <> EnumDimensionClass.Angle AndAlso ToleranceSet.Unit IsNot nominalUnit AndAlso
                               ToleranceSet.Unit.UnitClass = nominalUnit.UnitClass Then nominal = nominalUnit.ConvertTo(nominal, ToleranceSet.Unit)
                            ' Both bounds are inclusive, so on a shared bound the first row wins.
                            Dim row = ToleranceSet.TableRows.FirstOrDefault(Function(r) r.MinValue <= nominal AndAlso r.MaxValue >= nominal)
                            If row IsNot Nothing Then deviation = If(Upper, row.UpperDeviation, row.LowerDeviation)
                        Case EnumSetDefinitionType.PrecisionBased
                            ' A precision row holds one symmetric magnitude; the lower side is its
                            ' negative.
                            Dim precisionRow = ToleranceSet.PrecisionRows.FirstOrDefault(Function(r) r.Precision = Value.Precision)
                            If precisionRow IsNot Nothing Then deviation = If(Upper, precisionRow.Deviation, -precisionRow.Deviation)
                    End Select
                    If convert Then deviation = ToleranceSet.Unit.ConvertTo(deviation, Value.Unit)
                Case EnumDeviationType.Value
                    deviation = If(Upper, Value.Deviation.UpperDeviation, Value.Deviation.LowerDeviation).GetValueOrDefault()
                Case EnumDeviationType.ISO
                    Dim tol = TryCast(Calculator.GetTolerance(Value.Value.GetValueOrDefault(), Value.Deviation.ISODeviation), ISOFitTolerance)
                    If tol IsNot Nothing Then deviation = If(Upper, tol.UpperTolerance, tol.LowerTolerance)
            End Select
            Return deviation
        End Function
    End Class
End Namespace
