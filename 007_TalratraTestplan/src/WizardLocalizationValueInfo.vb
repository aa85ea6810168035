''' <summary>
''' Pairs an integer ID and a language code with one text, all set only through the constructor and
''' exposed as read-only properties.
''' </summary>
Public Class WizardLocalizationValueInfo

    Private mID As Integer
    Private mLanguageCode As String
    Private mText As String

    Public Sub New(ID As Integer, LanguageCode As String, Text As String)
        mID = ID
        mLanguageCode = LanguageCode
        mText = Text
    End Sub

    Public ReadOnly Property ID As Integer
        Get
            Return mID
        End Get
    End Property

    Public ReadOnly Property LanguageCode As String
        Get
            Return mLanguageCode
        End Get
    End Property

    Public ReadOnly Property Text As String
        Get
            Return mText
        End Get
    End Property

    ''' <summary>
    ''' Returning the text itself lets controls filled with these objects show the localized string
    ''' rather than the type name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mText
    End Function

End Class
