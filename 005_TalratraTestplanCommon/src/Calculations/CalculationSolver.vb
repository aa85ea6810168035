' Builds NCalc expressions from formulas whose parameters are written in braces, such as {U.1}.
' CreateExpression uses NormalizeFormula to rewrite those parameters into NCalc's bracket syntax.
' NormalizeFormula relies on GetParametersFromFormula, which skips any braced text wrapped in
' single quotes. Each TestValue is then registered under its short name with the braces removed,
' so the names must match the formula. CONVERTTODOUBLE and GETDOUBLE are handled by the
' EvaluateFunction handler, and CheckResultType tests an evaluated result against the expected
' result type.
Imports NCalc
Imports System.Text.RegularExpressions

Namespace Talratra.Testplan.Common.Calculations

    Public Class CalculationSolver

        Public Shared Function CreateExpression(Formula As String, Values As List(Of TestValue)) As NCalc.Expression

            ' IgnoreCase makes parameter and function names match regardless of letter case.
            Dim expr As New Expression(NormalizeFormula(Formula), EvaluateOptions.IgnoreCase)

            For Each tv In Values
                ' For example, short name {U.1} appears as [U.1] in the normalized formula and is
                ' added here as U.1. Two values with the same short name make Add throw.
                expr.Parameters.Add(NormalizeParameter(tv.ExportValue.CalculationShortName), tv.NativeValue)
            Next

            AddHandler expr.EvaluateFunction, New EvaluateFunctionHandler(AddressOf Expression_EvaluateFunction)

            Return expr

        End Function

        Private Shared Function NormalizeFormula(text As String) As String

            ' parameters containing '.' or '/' or special chars must be enclosed by [ ]

            Dim params As List(Of String) = GetParametersFromFormula(text)

            For Each param In params
                ' Replace swaps every occurrence of the text, so {U.1} becomes [U.1] throughout,
                ' which NCalc reads as one parameter name.
                text = text.Replace(param, param.Replace("{", "[").Replace("}", "]"))
            Next

            Return text

        End Function

        Private Shared Function NormalizeParameter(text As String) As String

            Return text.Replace("{", "").Replace("}", "")

        End Function

        Private Shared Sub Expression_EvaluateFunction(name As String, args As FunctionArgs)

            Select Case name.ToUpperInvariant
                Case "CONVERTTODOUBLE"

                    Dim d As Double = 0.0
                    Dim v As String = CStr(args.EvaluateParameters()(0))

                    ' Text with a dot is parsed with the invariant culture, so "3.5" gives 3.5.
                    ' Other text uses the current culture. If parsing fails, the result stays 0.
                    If v.Contains(".") Then
                        Double.TryParse(v, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d)
                    Else
                        Double.TryParse(v, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, d)
                    End If

                    args.Result = d

                Case "GETDOUBLE"  ' getdouble({value}, index, separator)

                    Dim d As Double = 0.0
                    Dim val As String = CStr(args.EvaluateParameters()(0))
                    Dim index As Integer = CInt(args.EvaluateParameters()(1))
                    Dim separator As String = CStr(args.EvaluateParameters()(2))

                    ' The pattern is digits, then any number of separator characters, then
                    ' optional digits. For example, "U=12.5V I=3.2A" with separator "." matches
                    ' "12.5" and "3.2".
                    Dim matches As MatchCollection = Regex.Matches(val, "\d+\" & separator & "*\d*")

                    ' The index is 1-based, so index 2 in the example above returns 3.2. An index
                    ' past the last match returns 0.
                    If index - 1 < matches.Count Then
                        If separator = "." Then
                            Double.TryParse(matches(index - 1).Value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d)
                        Else
                            Double.TryParse(matches(index - 1).Value, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, d)
                        End If
                    End If

                    args.Result = d

            End Select

        End Sub

        Public Shared Function CheckResultType(ResultType As EnumResultType, Result As Object) As Boolean

            Dim resultOK As Boolean = False

            Select Case ResultType
                Case EnumResultType.Text
                    If Result.GetType Is GetType(String) Then resultOK = True
                ' Integer and Float accept either an Integer or a Double result. Any other result
                ' type returns False.
                Case EnumResultType.Integer, EnumResultType.Float
                    If Result.GetType Is GetType(Integer) OrElse Result.GetType Is GetType(Double) Then resultOK = True
            End Select

            Return resultOK

        End Function

        Public Shared Function GetParametersFromFormula(Formula As String) As List(Of String)

            ' clear parameters that should not be part of calculation

            Dim allParameters As MatchCollection = Regex.Matches(Formula, "\{(.*?)\}")
            Dim ignoreParameters As MatchCollection = Regex.Matches(Formula, "'\{(.*?)\}'")
            Dim params As New List(Of String)

            For Each match As Match In allParameters
                ' A match is kept only when no single-quoted copy of it appears anywhere in the
                ' formula. For example, "'{x}' + {y}" yields only {y}, and a parameter used twice
                ' is added twice.
                If (From m As Match In ignoreParameters Where m.Value = "'" & match.Value & "'").LongCount = 0 Then
                    params.Add(match.Value)
                End If
            Next

            Return params

        End Function

    End Class

End Namespace
