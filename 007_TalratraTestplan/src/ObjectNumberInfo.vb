' Pairs a type key with an integer and converts lists of such pairs to and from text in which
' entries are separated by semicolons and each is either a bare number or key~number. GetNumbers
' parses that text and GetString writes the same form, with an empty key written as a bare number.
Imports System.Text

Public Class ObjectNumberInfo

    Public Sub New(ByVal TypeKey As String,
                   ByVal Number As Integer)
        Me.mTypeKey = TypeKey
        Me.Number = Number
    End Sub

    Private mTypeKey As String
    Public ReadOnly Property TypeKey As String
        Get
            Return mTypeKey
        End Get
    End Property

    Public Property Number As Integer

    Public Overrides Function ToString() As String
        Return TypeKey & " - " & Number
    End Function

    ''' <summary>
    ''' Creates a list of information objects from a number string
    ''' </summary>
    ''' <param name="NumberString">String containing type keys and numbers</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetNumbers(ByVal NumberString As String) As List(Of ObjectNumberInfo)
        Dim mReturn As New List(Of ObjectNumberInfo)

        Dim mNumberItemInfo As String()
        Dim mNumber As Integer
        ' Entries whose number part fails Integer.TryParse, or that hold more than one tilde, are
        ' dropped silently; for example "A~3;7;x;B~C~2" yields "A - 3" and " - 7", and an empty
        ' string yields an empty list.
        For Each mSingleNumberInfo As String In NumberString.Split({";"c})
            mNumber = -1
            mNumberItemInfo = mSingleNumberInfo.Split({"~"c})
            If mNumberItemInfo.Length = 1 Then
                'There is no ~, this means no prefix
                If Integer.TryParse(mNumberItemInfo(0), mNumber) Then
                    mReturn.Add(New ObjectNumberInfo("", mNumber))
                End If
            ElseIf mNumberItemInfo.Length = 2 Then
                If Integer.TryParse(mNumberItemInfo(1), mNumber) Then
                    mReturn.Add(New ObjectNumberInfo(Trim(mNumberItemInfo(0)), mNumber))
                End If

            End If
        Next
        Return mReturn
    End Function

    Public Shared Function GetString(ByVal NumberList As List(Of ObjectNumberInfo)) As String
        Dim mReturn As New StringBuilder
        For Each mNumber As ObjectNumberInfo In NumberList
            ' The semicolon goes only between entries, so a single entry is written without a
            ' separator.
            If mReturn.Length > 0 Then
                mReturn.Append(";")
            End If
            If mNumber.TypeKey = "" Then
                mReturn.Append(mNumber.Number)
            Else
                mReturn.Append(mNumber.TypeKey).Append("~").Append(mNumber.Number)
            End If

        Next
        Return mReturn.ToString
    End Function


End Class
