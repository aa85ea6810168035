' Pairs a stamp number with its sketched symbol and testplan type; only the type is fixed at
' construction, while number and symbol stay settable.
Imports Talratra.Testplan.Common.TestplanTypes

Public Class StampInfo
	Private mTestplanType As TestplanType

	Public Sub New(ByVal Number As Integer, ByVal Symbol As Inventor.SketchedSymbol, ByVal TestplanType As TestplanType)
		mTestplanType = TestplanType
		Me.Number = Number
		Me.Symbol = Symbol
	End Sub

	Public Property Number As Integer
	Public Property Symbol As Inventor.SketchedSymbol
	Public ReadOnly Property TestplanType As TestplanType
		Get
			Return mTestplanType
		End Get
	End Property
End Class
