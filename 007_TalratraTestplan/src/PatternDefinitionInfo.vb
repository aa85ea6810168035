' Describes how to read values out of annotation text for one object type. Conditions decide
' whether a text matches, elements assign the numbers found to names by position, and calculations
' derive further results. IsMatching and Parse both cut the text at the end marker first. Parse
' splits the text into numbers with their preceding prefixes, then pairs the nth element in
' Position order with the nth number. Tolerance elements attach a tolerance to the previous value
' instead of adding a row. Only exported or quantity values are returned, together with every
' calculation result.
Imports Talratra.Testplan.Common.TestStep
Imports Talratra.Common.Types
Imports Talratra.Testplan.Common.CommonTolerances

Public Class PatternDefinitionInfo

    Private mObjectType As EnumObjectType
    ''' <summary>
    ''' The three lists are created per instance and handed out directly, so callers fill them
    ''' through the read-only properties, as Clone does.
    ''' </summary>
    Private mConditionList As New List(Of ConditionInfo)
    Private mElementList As New List(Of PatternElementInfo)
    Private mCalculationList As New List(Of PatternCalculationInfo)

    Public Property Name As String
    Public Property EndMarker As String

    Public Sub New(Name As String, ObjectType As EnumObjectType, EndMarker As String)
        Me.Name = Name
        Me.EndMarker = EndMarker
        Me.mObjectType = ObjectType
    End Sub

    Public ReadOnly Property ObjectType As EnumObjectType
        Get
            Return mObjectType
        End Get
    End Property

    Public ReadOnly Property Conditions As List(Of ConditionInfo)
        Get
            Return mConditionList
        End Get
    End Property

    Public ReadOnly Property Elements As List(Of PatternElementInfo)
        Get
            Return mElementList
        End Get
    End Property

    Public ReadOnly Property Calculations As List(Of PatternCalculationInfo)
        Get
            Return mCalculationList
        End Get
    End Property

    ''' <summary>
    ''' Every condition must accept the cut text; with no conditions the result is True. Because And
    ''' does not short-circuit, every condition is evaluated even after one fails.
    ''' </summary>
    Public Function IsMatching(Text As String) As Boolean

        Dim Result = True
        Dim CheckText As String = GetText(Text)
        For Each Condition In Conditions
            Result = Result And Condition.IsValid(CheckText)
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Case-insensitive cut at the first occurrence of the end marker, dropping the marker and
    ''' everything after it. For example, "12 H7 (REF)" with marker "(" gives "12 H7 ". An empty or
    ''' unset marker leaves the text unchanged.
    ''' </summary>
    Private Function GetText(Text As String) As String

        Dim Result = Text

        If EndMarker <> "" Then
            If Result.ToUpperInvariant.Contains(EndMarker.ToUpperInvariant) Then
                Result = Result.Substring(0, Result.ToUpperInvariant.IndexOf(EndMarker.ToUpperInvariant))
            End If
        End If

        Return Result

    End Function

    Public Function Parse(Text As String, FormattedText As String, DimensionStyle As Inventor.DimensionStyle, Application As Inventor.Application) As List(Of ParseResultValue)

        Dim List As New List(Of ParseValue)
        '
        Dim v As String
        Dim vSum = ""
        Dim vIsNumber As Boolean = False
        Dim vLastExpression As String
        Dim vDoubleValue As Double
        ' Starts as Nothing, and &= treats that as empty. It collects every non-numeric character
        ' since the last stored number and is cleared only once a number is actually stored.
        Dim vPrefix As String
        'Numeric Value einlesen
        For i As Integer = 0 To GetText(Text).Length - 1
            v = GetText(Text).Chars(i)
            vLastExpression = vSum + v.ToString
            ' Grows the number one character at a time while the text still passes IsNumeric. A
            ' trailing minus or plus is refused, so a sign always goes into the next prefix. For
            ' example, "M8x1" gives 8 with prefix "M", then 1 with prefix "x".
            If (IsNumeric(vLastExpression)) And (Not vLastExpression.EndsWith("-")) And (Not vLastExpression.EndsWith("+")) Then
                vIsNumber = True
                vSum = vLastExpression
            Else
                ' A digit run just ended, so it is stored with the prefix collected before it. If
                ' the run does not parse, it is dropped and its prefix carries on into the next
                ' number.
                If vIsNumber Then
                    If TryParseDouble(vSum, vDoubleValue) Then
                        List.Add(New ParseValue(vSum, vDoubleValue, vPrefix))
                        vPrefix = ""
                    End If
                End If
                vPrefix &= v
                vIsNumber = False
                vSum = ""
            End If
        Next
        ' Flushes a number that runs to the end of the text, since no following character
        ' triggered the store.
        If vIsNumber = True Then
            If TryParseDouble(vSum, vDoubleValue) Then
                List.Add(New ParseValue(vSum, vDoubleValue, vPrefix))
            End If
        End If

        Dim Result As New List(Of ParseResultValue)
        Dim ToleranceResult As ParseResultTolerance
        Dim LastValue As ParseValue
        Dim LastResultValue As ParseResultValue

        Dim ImportElements As New List(Of ParseResultValue)

        ' Advances once per element, tolerance elements included, so element k in Position order
        ' always takes number k. Elements past the count of numbers found are skipped.
        Dim vIndex As Integer = 0
        For Each Element In Elements.OrderBy(Function(e) e.Position)

            If vIndex < List.Count Then

                If Element.Tolerance Then
                    ' A tolerance element that comes before any value element has no nominal to
                    ' attach to and is ignored.
                    If LastResultValue IsNot Nothing Then
                        ToleranceResult = ParseTolerance(LastResultValue, List(vIndex), LastValue, FormattedText, Application)
                        If ToleranceResult IsNot Nothing Then
                            LastResultValue.Tolerance = ToleranceResult
                        End If
                    End If
                Else
                    LastValue = List(vIndex)
                    ' The Double is stored back as text, while precision comes from the original
                    ' source text, so formatting details of the source survive only in Precision.
                    LastResultValue = New ParseResultValue(Element.Name, Element.TargetValue, List(vIndex).Value, List(vIndex).Precision, Element.Quantity, Element.DimensionClass, DimensionStyle)
                    Result.Add(LastResultValue)
                    ' Result keeps every value element, so calculations can use hidden values.
                    ' Only exported or quantity values are returned directly.
                    If Element.Exported Or Element.Quantity Then
                        ImportElements.Add(LastResultValue)
                    End If
                End If

            End If

            vIndex += 1
        Next

        Dim PatternResults As New List(Of ParseResultValue)
        For Each Calculation In Calculations
            ' Each calculation sees all value elements in list order, and its result is returned
            ' whatever the element flags are.
            LastResultValue = Calculation.Calculate(Result)
            ImportElements.Add(LastResultValue)
        Next

        Return ImportElements

    End Function

    ''' <summary>
    ''' First tries an ISO fit lookup. The code is built from the trimmed prefix plus the integer of
    ''' the tolerance number, so prefix "H" with 7 gives "H7". If the lookup fails, the bounds are
    ''' read from the formatted note text instead. A new tolerance is returned in both cases.
    ''' </summary>
    Private Function ParseTolerance(NominalValue As ParseResultValue, ToleranceValue As ParseValue, LastValue As ParseValue, FormattedText As String, Application As Inventor.Application) As ParseResultTolerance

        Dim TestAlowsISOTolerance As Talratra.Standards.ISOFitTolerance

        Dim HasValueTranslated As Boolean
        Try
            Dim Value As Double = CDbl(NominalValue.Value)
            ' A length nominal in non-millimetre units is converted for the lookup, and
            ' HasValueTranslated tells both later branches to convert the bounds back into the
            ' style's units.
            If NominalValue.DimensionClass = EnumDimensionClass.Length AndAlso NominalValue.DimensionStyle IsNot Nothing AndAlso NominalValue.DimensionStyle.LinearUnits <> Inventor.UnitsTypeEnum.kMillimeterLengthUnits Then
                Value = Application.UnitsOfMeasure.ConvertUnits(Value, NominalValue.DimensionStyle.LinearUnits, Inventor.UnitsTypeEnum.kMillimeterLengthUnits)
                HasValueTranslated = True
            End If
            TestAlowsISOTolerance = Talratra.Standards.Calculator.GetTolerance(Value, Trim(ToleranceValue.Prefix) & CInt(ToleranceValue.Value))
        Catch ex As Exception
            'do nothing
        End Try

        Dim Result As ParseResultTolerance
        If TestAlowsISOTolerance IsNot Nothing Then
            Result = New ParseResultTolerance
            Result.ISO = TestAlowsISOTolerance.ISOTolerance
            If HasValueTranslated Then
                Result.LowerTolerance = Application.UnitsOfMeasure.ConvertUnits(TestAlowsISOTolerance.LowerTolerance, Inventor.UnitsTypeEnum.kMillimeterLengthUnits, NominalValue.DimensionStyle.LinearUnits)
                Result.UpperTolerance = Application.UnitsOfMeasure.ConvertUnits(TestAlowsISOTolerance.UpperTolerance, Inventor.UnitsTypeEnum.kMillimeterLengthUnits, NominalValue.DimensionStyle.LinearUnits)
            Else
                Result.LowerTolerance = TestAlowsISOTolerance.LowerTolerance
                Result.UpperTolerance = TestAlowsISOTolerance.UpperTolerance
            End If
        Else
            Result = New ParseResultTolerance
            Dim Distance As String
            ' In hole notes the nominal's prefix selects the property: a V means counterbore
            ' diameter, an N means hole diameter, anything else means counterbore depth. Other
            ' notes use the Distance1 tag.
            If FormattedText.ToUpperInvariant.Contains("HOLEPROPERTY") AndAlso LastValue IsNot Nothing Then
                If LastValue.Prefix.ToUpperInvariant.Contains("V") Then
                    Distance = GetTagFromFormattedNote(FormattedText, "HoleProperty", "HolePropertyID", "kCBoreDiameterHoleProperty")
                ElseIf LastValue.Prefix.ToUpperInvariant.Contains("N") Then
                    Distance = GetTagFromFormattedNote(FormattedText, "HoleProperty", "HolePropertyID", "kHoleDiameterHoleProperty")
                Else
                    Distance = GetTagFromFormattedNote(FormattedText, "HoleProperty", "HolePropertyID", "kCBoreDepthHoleProperty")
                End If
            Else
                Distance = GetTagFromFormattedNote(FormattedText, "Distance1")
            End If
            Dim ToleranceType As String = GetValueFromFormattedNote(FormattedText, "ToleranceType")
            ' The tolerance type is read from the whole note. Any type not listed leaves both
            ' bounds at 0. Listed types scale the tag's values by 10 and, after a millimetre
            ' conversion, convert them back into the style's units.
            Select Case ToleranceType
                Case "kSymmetricTolerance"
                    Result.UpperTolerance = CDbl(ConvertToDouble(GetValueFromFormattedNote(Distance, "UpperTolerance"))) * 10.0
                    If HasValueTranslated Then
                        Result.UpperTolerance = Application.UnitsOfMeasure.ConvertUnits(Result.UpperTolerance, Inventor.UnitsTypeEnum.kMillimeterLengthUnits, NominalValue.DimensionStyle.LinearUnits)
                    End If
                    ' A symmetric tolerance gives the negated upper bound as the lower bound, so
                    ' an upper of 0.1 gives a lower of -0.1.
                    Result.LowerTolerance = -Result.UpperTolerance
                Case "kDeviationTolerance", "kLimitsStackedTolerance"
                    Result.UpperTolerance = CDbl(ConvertToDouble(GetValueFromFormattedNote(Distance, "UpperTolerance"))) * 10.0
                    Result.LowerTolerance = CDbl(ConvertToDouble(GetValueFromFormattedNote(Distance, "LowerTolerance"))) * 10.0
                    If HasValueTranslated Then
                        Result.UpperTolerance = Application.UnitsOfMeasure.ConvertUnits(Result.UpperTolerance, Inventor.UnitsTypeEnum.kMillimeterLengthUnits, NominalValue.DimensionStyle.LinearUnits)
                        Result.LowerTolerance = Application.UnitsOfMeasure.ConvertUnits(Result.LowerTolerance, Inventor.UnitsTypeEnum.kMillimeterLengthUnits, NominalValue.DimensionStyle.LinearUnits)
                    End If
            End Select
        End If

        Return Result

    End Function

    ''' <summary>
    ''' The culture is chosen from the separator in the text: a dot means en-US and a comma means
    ''' de-DE, so "1.5" and "1,5" both give 1.5. Text with neither separator is parsed in the
    ''' current culture.
    ''' </summary>
    Private Function TryParseDouble(Text As String, ByRef Result As Double) As Boolean

        If Text.Contains(".") Then
            Return Double.TryParse(Text, Globalization.NumberStyles.Number, Globalization.CultureInfo.GetCultureInfo("en-US"), Result)
        ElseIf Text.Contains(",") Then
            Return Double.TryParse(Text, Globalization.NumberStyles.Number, Globalization.CultureInfo.GetCultureInfo("de-DE"), Result)
        Else
            Return Double.TryParse(Text, Result)
        End If

    End Function

    ''' <summary>
    ''' Lets list and combo controls show the definition by its name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' The copy gets a new name but keeps ObjectType and EndMarker. The lists are copied item by
    ''' item through each item's Clone, so editing the copy's items leaves the original's untouched.
    ''' </summary>
    Public Function Clone(Name As String) As PatternDefinitionInfo

        Dim Result As New PatternDefinitionInfo(Name, ObjectType, EndMarker)

        Result.Conditions.AddRange(From c In Conditions Select Copy = c.Clone)
        Result.Elements.AddRange(From e In Elements Select Copy = e.Clone)
        Result.Calculations.AddRange(From c In Calculations Select Copy = c.Clone)

        Return Result

    End Function

End Class
