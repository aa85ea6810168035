' Stores one text under an identifier in German and English and returns whichever matches a
' requested language code, falling back to English.
Imports System
Public Class LocalizationEntry


    Sub New(Id As String, DE As String, EN As String)
        Me.Id = Id
        Me.DE = DE
        Me.EN = EN

    End Sub


    Public ReadOnly Property Id As String
    Public ReadOnly Property DE As String
    Public ReadOnly Property EN As String


    Private Function GetTranslation(Optional Language As String = "") As Object

        ' The code is trimmed and upper-cased, so " de " selects German; any other value,
        ' including the empty default, yields English.
        Select Case Trim(Language).ToUpperInvariant
            Case "EN"
                Return EN
            Case "DE"
                Return DE
            Case Else
                Return EN
        End Select

    End Function

    ''' <summary>
    ''' Calls the lookup without a language code, so this always returns the English text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return GetTranslation()
    End Function


    Public Overloads Function ToString(Language As String) As String
        Return GetTranslation(Language)
    End Function

End Class
