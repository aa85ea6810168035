' Holds one dimension's name, rank and two flags, plus per-language texts that can replace the
' name. Each instance gets a new Guid when it is constructed. GetName looks up a localized text by
' language code and falls back to the name given to the constructor.
Imports System.ComponentModel
Imports Talratra.Standards

Public Class DimensionInfo
	Private mID As Guid = Guid.NewGuid
	Private mName As String
	Private mRank As Long
	Private mChangeText As Boolean
	Private mFree As Boolean
	Private mLocalizationValues As New List(Of WizardLocalizationValueInfo)

	Public Sub New(ByVal Name As String, ByVal Rank As Long, ByVal ChangeText As Boolean, ByVal Free As Boolean)
		mName = Name
		mRank = Rank
		mChangeText = ChangeText
		mFree = Free
	End Sub

	Public ReadOnly Property ID As Guid
		Get
			Return mID
		End Get
	End Property

	''' <summary>
	''' The rank is stored as Long but returned as Integer, so the stored value is narrowed on every
	''' read.
	''' </summary>
	Public ReadOnly Property Rank As Integer
		Get
			Return mRank
		End Get
	End Property

	Public ReadOnly Property ChangeText As Boolean
		Get
			Return mChangeText
		End Get
	End Property

	Public ReadOnly Property Free As Boolean
		Get
			Return mFree
		End Get
	End Property

	Public ReadOnly Property LocalizationValues As List(Of WizardLocalizationValueInfo)
		Get
			Return mLocalizationValues
		End Get
	End Property

	Public Function GetName(ByVal LanguageCode As String) As String
		Dim mValue As String = mName

		' The language code is matched case-insensitively, so "DE" finds an entry with "de". The
		' first match wins when several entries share a code, and an empty list or no match keeps
		' mName.
		Dim locName As WizardLocalizationValueInfo = (From v As WizardLocalizationValueInfo In LocalizationValues Where String.Equals(v.LanguageCode, LanguageCode, StringComparison.OrdinalIgnoreCase)).FirstOrDefault()
		If Not locName Is Nothing Then
			mValue = locName.Text
		End If

		Return mValue
	End Function
End Class
