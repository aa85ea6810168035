''' <summary>
''' Describes one language the wizard can offer: a code, a name to show and a default flag, all set
''' only through the constructor and exposed read-only.
''' </summary>
Public Class WizardLanguageInfo

    Private mLanguageCode As String
    Private mDisplayName As String
    Private mIsDefault As Boolean

    Public Sub New(LanguageCode As String, DisplayName As String, IsDefault As Boolean)
        mLanguageCode = LanguageCode
        mDisplayName = DisplayName
        mIsDefault = IsDefault
    End Sub

    Public ReadOnly Property LanguageCode As String
        Get
            Return mLanguageCode
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Return mDisplayName
        End Get
    End Property

    Public ReadOnly Property IsDefault As Boolean
        Get
            Return mIsDefault
        End Get
    End Property

    ''' <summary>
    ''' Returning the display name lets a list or combo box filled with these objects show readable
    ''' text instead of the type name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

End Class
