' Orders sketched symbols by the integer NUMBER attribute in their TPAUTOMATION set, for use with
' non-generic sorts.
Imports System.Collections

Public Class StampSorter

	Implements IComparer

	Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
		' CType throws if either argument is not a sketched symbol.
		Dim SymbolX As Inventor.SketchedSymbol = CType(x, Inventor.SketchedSymbol)
		Dim SymbolY As Inventor.SketchedSymbol = CType(y, Inventor.SketchedSymbol)

		Dim numberAttr As Object = modHelperFunctions.GetAttributeValueFromObject((SymbolX), "TPAUTOMATION", "NUMBER")
		If numberAttr IsNot Nothing Then
			Dim number1 As Integer = CInt(numberAttr)
			numberAttr = Nothing
			numberAttr = modHelperFunctions.GetAttributeValueFromObject((SymbolY), "TPAUTOMATION", "NUMBER")
			If numberAttr IsNot Nothing Then
				Dim number2 As Integer = CInt(numberAttr)
				Return number1.CompareTo(number2)
			End If
		End If
		' Reached when either symbol lacks the attribute; the pair then counts as equal.
		Return 0
	End Function

End Class
