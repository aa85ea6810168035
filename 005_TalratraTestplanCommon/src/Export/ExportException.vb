' Exception that carries a list of ExportErrorInfo entries. The list is stored by reference, and
' Message keeps the base default.
Namespace Talratra.Testplan.Common.Export
	Public Class ExportException
		Inherits Exception

		Private mExportErrors As List(Of ExportErrorInfo)

		Public Sub New(ByVal ExportErrors As List(Of ExportErrorInfo))
			mExportErrors = ExportErrors
		End Sub

		Public ReadOnly Property ExportErrors As List(Of ExportErrorInfo)
			Get
				Return mExportErrors
			End Get
		End Property

	End Class
End Namespace
