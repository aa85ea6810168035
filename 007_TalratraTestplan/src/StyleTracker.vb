' Builds and caches a string key that describes a testplan type's stamp style, plus an extended
' key that also contains the color name. Each key is computed on first request and kept until
' Reset clears it. Reset must be called after the style definition changes, or callers keep
' getting the old keys.
Imports System.Text
Imports System.Globalization
Imports Talratra.Testplan.Common.TestplanTypes

Public Class StyleTracker

	Private mTestplanType As TestplanType
	Private mStyleHash As String = ""
	Private mStyleHashExt As String = ""

	Public Sub New(TestplanType As TestplanType)
		mTestplanType = TestplanType
	End Sub

	Public Sub Reset()
		mStyleHash = ""
		mStyleHashExt = ""
	End Sub

	Public Function GetSymbolStyleHashExt() As String
		If mStyleHashExt = "" Then
			' Extends the base key with the upper-cased color name; the base key is built first if
			' it is not cached yet.
			mStyleHashExt = GetSymbolStyleHash() & "_#COLOR#" & mTestplanType.StampDefinition.Color.Name.ToUpperInvariant
		End If
		Return mStyleHashExt
	End Function

	Public Function GetSymbolStyleHash() As String
		' An empty string marks the cache as not yet built. Example: arrow on, fill off, font size
		' 3.5, radius 5 and layer L give "TRUE_FALSE_0_3.5_5_L".
		If mStyleHash = "" Then
			Dim buf As StringBuilder = New StringBuilder
			If mTestplanType.StampDefinition.CreateArrow Then
				buf.Append("TRUE")
				buf.Append("_")
				If mTestplanType.StampDefinition.FillArrow Then
					buf.Append("TRUE")
					buf.Append("_")
					' Invariant culture keeps the decimal separator a dot on every locale, so the
					' key does not change between machines.
					buf.Append((mTestplanType.StampDefinition.LineDistance).ToString(CultureInfo.InvariantCulture))
				Else
					buf.Append("FALSE")
					buf.Append("_")
					buf.Append("0")
				End If
			Else
				' With no arrow, the fill flag and distance are written as FALSE and 0, so only
				' the first token differs from an unfilled arrow.
				buf.Append("FALSE")
				buf.Append("_")
				buf.Append("FALSE")
				buf.Append("_")
				buf.Append("0")
			End If
			buf.Append("_")
			buf.Append(mTestplanType.StampDefinition.FontSize.ToString(CultureInfo.InvariantCulture))
			buf.Append("_")
			buf.Append(mTestplanType.StampDefinition.Radius.ToString(CultureInfo.InvariantCulture))
			buf.Append("_")
			buf.Append(mTestplanType.Layer)

			mStyleHash = buf.ToString()
		End If
		Return mStyleHash
	End Function

End Class
