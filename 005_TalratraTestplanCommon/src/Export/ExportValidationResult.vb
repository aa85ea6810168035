' Compares a current test step against a compare test step and collects each mismatch as an
' ExportValidationError holding a resource message and both values formatted as text. The
' constructor does all the work. A type mismatch ends validation at once. Dimension steps are
' checked on their nominal value and its deviation. Valid is set from whether any error was
' collected, and steps of every other type pass without any field checks.
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
''' <summary>
''' Contains the result of an export validation for one test step.
''' </summary>
Public Class ExportValidationResult

    ''' <summary>
    ''' Creates a new validation result.
    ''' </summary>
    ''' <param name="CurrentTestStep">The current test step.</param>
    ''' <param name="CompareTestStep">The compare test step.</param>
    Public Sub New(CurrentTestStep As TestStepBase, CompareTestStep As TestStepBase)
        ' Valid stays False if the constructor exits early on a type mismatch, because it is only
        ' recomputed at the end.
        Valid = False
        ValidationErrors = New List(Of ExportValidationError)
        TestStep = CurrentTestStep

        ' When the types differ, comparing fields would mean nothing, so exactly one error naming
        ' both type display names is recorded and Valid remains False.
        If CurrentTestStep.TestStepType <> CompareTestStep.TestStepType Then
            Dim InvalidError = New ExportValidationError(My.Resources.Resources.ExportValidationMessage_DifferentTypes,
                                                         TestStepInfo.GetByType(CurrentTestStep.TestStepType).DisplayName,
                                                         TestStepInfo.GetByType(CompareTestStep.TestStepType).DisplayName)
            ValidationErrors.Add(InvalidError)
            Exit Sub
        End If

        ' Only dimension steps get field checks; any other matching type leaves the error list
        ' empty and ends up Valid.
        Select Case CurrentTestStep.TestStepType
            Case EnumTestStepType.Dimension
                ValidateDimension(CurrentTestStep, CompareTestStep)
        End Select

        ' Valid is True exactly when no check added an error.
        Valid = ValidationErrors.Count = 0
    End Sub

    ''' <summary>
    ''' Gets or sets it the validation was valid.
    ''' </summary>
    ''' <returns></returns>
    Public Property Valid As Boolean

    ''' <summary>
    ''' Gets or sets the validated test step.
    ''' </summary>
    ''' <returns></returns>
    Public Property TestStep As TestStepBase

    ''' <summary>
    ''' Gets or sets the list of validation errors.
    ''' </summary>
    ''' <returns></returns>
    Public Property ValidationErrors As List(Of ExportValidationError)

    ''' <summary>
    ''' Validates the test step as a dimension.
    ''' </summary>
    ''' <param name="CurrentTestStep"></param>
    ''' <param name="CompareTestStep"></param>
    ''' <remarks></remarks>
    Private Sub ValidateDimension(CurrentTestStep As TestStepBase, CompareTestStep As TestStepBase)
        ' Both casts rely on the constructor calling this only after it has confirmed that both
        ' steps share the Dimension type.
        Dim CurrentDimension = DirectCast(CurrentTestStep, TestStepDimension)
        Dim CompareDimension = DirectCast(CompareTestStep, TestStepDimension)

        ' Comparing nullable values with <> gives Nothing when either side is Nothing, and If
        ' treats that as False, so a missing nominal value on either side raises no error here.
        ' Each side is formatted with its own precision; for example, 12.5 with precision 2 gives
        ' "12.50".
        If CurrentDimension.NominalValue.Value <> CompareDimension.NominalValue.Value Then
            Dim nominalValueError = New ExportValidationError(My.Resources.Resources.ExportValidationMessage_NominalValue,
                                                 CurrentDimension.NominalValue.Value.GetValueOrDefault.ToString("N" & CurrentDimension.NominalValue.Precision),
                                                 CompareDimension.NominalValue.Value.GetValueOrDefault.ToString("N" & CompareDimension.NominalValue.Precision))
            ValidationErrors.Add(nominalValueError)
        End If

        ' The deviation is checked whatever the nominal value result was, so both kinds of
        ' mismatch can be reported together.
        ValidateDeviation(CurrentDimension.NominalValue.Deviation, CompareDimension.NominalValue.Deviation, My.Resources.Resources.ExportValidationMessage_Deviation_NominalValue)

    End Sub

    ''' <summary>
    ''' Validates the test step deviations.
    ''' </summary>
    ''' <param name="CurrentDeviation"></param>
    ''' <param name="CompareDeviation"></param>
    ''' <param name="ValueName"></param>
    ''' <remarks></remarks>
    Private Sub ValidateDeviation(CurrentDeviation As Deviation, CompareDeviation As Deviation, ValueName As String)
        ' When the deviation types differ, the value comparisons below would compare unrelated
        ' fields, so only the type error is recorded.
        If CurrentDeviation.DeviationType <> CompareDeviation.DeviationType Then
            Dim deviationTypeError = New ExportValidationError(My.Resources.Resources.ExportValidationMessage_DeviationType,
                                             DeviationTypeInfo.GetDeviationType(CurrentDeviation.DeviationType).DisplayName,
                                             DeviationTypeInfo.GetDeviationType(CompareDeviation.DeviationType).DisplayName)
            ValidationErrors.Add(deviationTypeError)
            Exit Sub
        End If

        Select Case CurrentDeviation.DeviationType
            Case EnumDeviationType.Value
                ' Nullable Equals treats two Nothing values as equal but Nothing against a number
                ' as unequal. A missing bound compared with a set one is therefore reported, and
                ' it is shown as 0 through GetValueOrDefault.
                If Not CurrentDeviation.LowerDeviation.Equals(CompareDeviation.LowerDeviation) Then
                    Dim lowerDeviationError = New ExportValidationError(My.Resources.Resources.ExportValidationMessage_LowerDeviation,
                                             CurrentDeviation.LowerDeviation.GetValueOrDefault.ToString("N" & CurrentDeviation.Precision),
                                             CompareDeviation.LowerDeviation.GetValueOrDefault.ToString("N" & CompareDeviation.Precision))
                    ValidationErrors.Add(lowerDeviationError)
                End If
                If Not CurrentDeviation.UpperDeviation.Equals(CompareDeviation.UpperDeviation) Then
                    Dim upperDeviationError = New ExportValidationError(My.Resources.Resources.ExportValidationMessage_UpperDeviation,
                                                 CurrentDeviation.UpperDeviation.GetValueOrDefault.ToString("N" & CurrentDeviation.Precision),
                                                 CompareDeviation.UpperDeviation.GetValueOrDefault.ToString("N" & CompareDeviation.Precision))
                    ValidationErrors.Add(upperDeviationError)
                End If
            ' ISO deviations are compared as plain strings, so any textual difference counts as a
            ' mismatch.
            Case EnumDeviationType.ISO
                If CurrentDeviation.ISODeviation <> CompareDeviation.ISODeviation Then
                    Dim isoDeviationError = New ExportValidationError(My.Resources.Resources.ExportValidationMessage_ISODeviation,
                                             CurrentDeviation.ISODeviation,
                                             CompareDeviation.ISODeviation)
                    ValidationErrors.Add(isoDeviationError)
                End If
            ' Any other deviation type produces no error, even if its values differ.
            Case Else
                'Not Checked
        End Select

    End Sub

End Class
End Namespace
