' Holds the details of one export failure: an identifying number, the element type, a message and
' an optional underlying exception. All values are set once in the constructor and can only be
' read afterwards.
Namespace Talratra.Testplan.Common.Export
	Public Class ExportErrorInfo

#Region " Membervariables "

		Private mNumber As String
		Private mElementType As String
		Private mMessage As String
		Private mInnerException As Exception

#End Region

#Region " Konstruktor "

		Public Sub New(ByVal Number As String, ByVal GraphicElementType As String, ByVal Message As String, ByVal InnerException As Exception)
			mNumber = Number
			' The GraphicElementType argument is exposed through the ElementType property.
			mElementType = GraphicElementType
			mMessage = Message
			mInnerException = InnerException
		End Sub

#End Region

#Region " Properties "

		Public ReadOnly Property Number As String
			Get
				Return mNumber
			End Get
		End Property

		Public ReadOnly Property ElementType As String
			Get
				Return mElementType
			End Get
		End Property

		Public ReadOnly Property Message As String
			Get
				Return mMessage
			End Get
		End Property

		Public ReadOnly Property InnerException As Exception
			Get
				Return mInnerException
			End Get
		End Property

#End Region

	End Class
End Namespace
