' Organizes dimensions into named sets and sets into named groups, each exposing mutable lists
' that callers fill directly. DimensionInfoSorter orders dimensions by ascending Rank for use with
' List.Sort. Both Info classes return their name from ToString.
Imports System.ComponentModel

Public Class DimensionInfoSorter
	Implements IComparer(Of DimensionInfo)

	''' <summary>
	''' Rank is read from both arguments, so neither may be Nothing. For example, ranks 3 and 5 give
	''' a negative result and put rank 3 first, while equal ranks give 0.
	''' </summary>
	Public Function Compare(ByVal x As DimensionInfo, ByVal y As DimensionInfo) As Integer Implements IComparer(Of DimensionInfo).Compare
		Return x.Rank.CompareTo(y.Rank)
	End Function
End Class

Public Class DimensionSetGroupInfo
	Private mName As String
	Private mDimensionSets As New List(Of DimensionSetInfo)

	Public Sub New(ByVal Name As String)
		mName = Name
	End Sub

	Public ReadOnly Property Name As String
		Get
			Return mName
		End Get
	End Property

	Public ReadOnly Property DimensionSets As List(Of DimensionSetInfo)
		Get
			Return mDimensionSets
		End Get
	End Property

	Public Overrides Function ToString() As String
		Return mName
	End Function
End Class

Public Class DimensionSetInfo
	Private mName As String
	Private mDimensions As New List(Of DimensionInfo)
	Private mLanguages As New List(Of WizardLanguageInfo)

	Public Sub New(ByVal Name As String)
		mName = Name
	End Sub

	Public ReadOnly Property Name As String
		Get
			Return mName
		End Get
	End Property

	Public ReadOnly Property Dimensions As List(Of DimensionInfo)
		Get
			Return mDimensions
		End Get
	End Property

	Public ReadOnly Property Languages As List(Of WizardLanguageInfo)
		Get
			Return mLanguages
		End Get
	End Property

	Public Overrides Function ToString() As String
		Return mName
	End Function
End Class
