' Builds a ListView row for one validation result. The first column shows a localized label for
' the error type, and the second shows the result's message.
Imports Talratra.Testplan.Common.JALNENOR

Namespace Talratra.Testplan.Common
	Public Class JALNENORValidationItem
		Inherits ListViewItem

		Public Sub New(ByVal ValidationResult As ValidationResult)

			' Any error type other than Error or Warning leaves Text at its default.
			Select Case ValidationResult.ErrorType
				Case EnumValidationErrorType.Error
					Text = My.Resources.JALNENOR_ErrorType_Error
				Case EnumValidationErrorType.Warning
					Text = My.Resources.JALNENOR_ErrorType_Warning
			End Select

			SubItems.Add(ValidationResult.Message)

		End Sub

	End Class
End Namespace
