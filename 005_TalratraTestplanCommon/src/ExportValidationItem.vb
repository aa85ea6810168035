' Shows one validation error as a ListView row: the result's test step number, then the error's
' message, current value and compare value.
Imports Talratra.Testplan.Common.Export

Namespace Talratra.Testplan.Common
    Public Class ExportValidationItem
        Inherits ListViewItem

        Private _ValidationResult As ExportValidationResult
        Private _ValidationError As ExportValidationError

        ''' <summary>
        ''' The result and the error arrive separately, so several rows can share one result while
        ''' each shows its own error. Both are dereferenced, so neither they nor
        ''' ValidationResult.TestStep may be Nothing.
        ''' </summary>
        Public Sub New(ValidationResult As ExportValidationResult, ValidationError As ExportValidationError)
            _ValidationResult = ValidationResult
            _ValidationError = ValidationError
            Text = ValidationResult.TestStep.Number
            SubItems.Add(ValidationError.Message)
            SubItems.Add(ValidationError.CurrentValue)
            SubItems.Add(ValidationError.CompareValue)
        End Sub

        Public ReadOnly Property ValidationResult As ExportValidationResult
            Get
                Return _ValidationResult
            End Get
        End Property

        Public ReadOnly Property ValidationError As ExportValidationError
            Get
                Return _ValidationError
            End Get
        End Property
    End Class
End Namespace
