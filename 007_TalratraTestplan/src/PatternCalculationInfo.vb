''' <summary>
''' Derives one extra result from already parsed values by filling placeholders such as
''' {NAME_VALUE}, {NAME_PRECISION}, {NAME_ISO}, {NAME_LOWER} and {NAME_UPPER} into text patterns.
''' Text inside braces is uppercased first, so placeholders match regardless of case, while literal
''' text keeps its case. For example, a value named "d" holding "8" turns "M{d_value}" into "M8".
''' The tolerance placeholders are filled only for values that carry a tolerance. Precision and
''' bounds are parsed from the filled text and become 0 if parsing fails. A tolerance is attached
''' only when some tolerance pattern is non-empty. When the target has a DisplayTypeHelper,
''' FixedValue is returned instead.
''' </summary>
Public Class PatternCalculationInfo

    Public Property Name As String
    Public Property ValuePattern As String
    Public Property ISOPattern As String
    Public Property LowerTolerancePattern As String
    Public Property UpperTolerancePattern As String
    Public Property PrecisionPattern As String
    Public Property TargetValue As Common.TestStep.TestStepValueInfo
    Public Property FixedValue As Object

    Public Function Calculate(Values As List(Of Talratra.Testplan.ParseResultValue)) As ParseResultValue

        If TargetValue IsNot Nothing AndAlso TargetValue.DisplayTypeHelper IsNot Nothing Then
            Return New ParseResultValue(Name, TargetValue, CStr(FixedValue), 0, Common.CommonTolerances.EnumDimensionClass.Undefined)
        End If

        Dim Result As New ParseResultValue(Name, TargetValue, EvaluateStringPattern(ValuePattern, Values), EvaluateIntegerPattern(PrecisionPattern, Values), Common.CommonTolerances.EnumDimensionClass.Undefined)
        If ISOPattern <> "" Or LowerTolerancePattern <> "" Or UpperTolerancePattern <> "" Then
            Dim T As New ParseResultTolerance
            T.ISO = EvaluateStringPattern(ISOPattern, Values)
            T.LowerTolerance = EvaluateDoublePattern(LowerTolerancePattern, Values)
            T.UpperTolerance = EvaluateDoublePattern(UpperTolerancePattern, Values)
            Result.Tolerance = T
        End If
        Return Result

    End Function

    Public Function Clone() As PatternCalculationInfo
        Return New PatternCalculationInfo With {.Name = Name, .ValuePattern = ValuePattern, .ISOPattern = ISOPattern, .LowerTolerancePattern = LowerTolerancePattern, .UpperTolerancePattern = UpperTolerancePattern, .PrecisionPattern = PrecisionPattern, .TargetValue = TargetValue, .FixedValue = FixedValue}
    End Function

#Region " Evaluates "

    Private Function EvaluateStringPattern(Pattern As String, Values As List(Of Testplan.ParseResultValue)) As String

        Dim Result = NormalizeText(Pattern)

        For Each Value In Values
            Result = Result.Replace("{" & Value.Name.ToUpperInvariant & "_VALUE}", Value.Value)
            Result = Result.Replace("{" & Value.Name.ToUpperInvariant & "_PRECISION}", Value.Precision)
            If Value.Tolerance IsNot Nothing Then
                Result = Result.Replace("{" & Value.Name.ToUpperInvariant & "_ISO}", Value.Tolerance.ISO)
                Result = Result.Replace("{" & Value.Name.ToUpperInvariant & "_LOWER}", Value.Tolerance.LowerTolerance)
                Result = Result.Replace("{" & Value.Name.ToUpperInvariant & "_UPPER}", Value.Tolerance.UpperTolerance)
            End If
        Next

        Return Result

    End Function

    Private Function EvaluateIntegerPattern(Pattern As String, Values As List(Of Testplan.ParseResultValue)) As Integer
        Dim Result As Integer
        Integer.TryParse(EvaluateStringPattern(Pattern, Values), Result)
        Return Result
    End Function

    Private Function EvaluateDoublePattern(Pattern As String, Values As List(Of Testplan.ParseResultValue)) As Double
        Dim Result As Double
        Double.TryParse(EvaluateStringPattern(Pattern, Values), Result)
        Return Result
    End Function

    Private Function NormalizeText(Text As String) As String

        Dim Result As New System.Text.StringBuilder
        Dim IsInPattern = False
        For Each c As Char In If(Text, "")
            Select Case Char.ToUpperInvariant(c).ToString
                Case "{"
                    IsInPattern = True
                    Result.Append(c)
                Case "}"
                    If IsInPattern Then
                        IsInPattern = False
                    End If
                    Result.Append(c)
                Case Else
                    If IsInPattern Then
                        Result.Append(Char.ToUpperInvariant(c))
                    Else
                        Result.Append(c)
                    End If
            End Select
        Next

        Return Result.ToString

    End Function

#End Region

End Class
