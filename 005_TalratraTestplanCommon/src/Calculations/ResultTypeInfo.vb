' Pairs each EnumResultType with a display text taken from the localized resources, so list
' controls show readable names. The list holds Float, Integer and Text in that order, is built on
' first access and is shared afterwards.
Namespace Talratra.Testplan.Common.Calculations
Public Class ResultTypeInfo

    Private Shared mList As List(Of ResultTypeInfo)


    Private Sub New(ResultType As EnumResultType, DisplayText As String)
        _ResultType = ResultType
        _DisplayText = DisplayText
    End Sub

    Public ReadOnly Property ResultType As EnumResultType

    Public ReadOnly Property DisplayText As String

    Public Overrides Function ToString() As String
        Return DisplayText
    End Function

    ''' <summary>
    ''' The list is built lazily on first access, so the resource texts are read in the culture that
    ''' is current at that moment.
    ''' </summary>
    Public Shared ReadOnly Property List() As List (Of ResultTypeInfo)
        Get
            If mList Is Nothing Then
                mList = New List (Of ResultTypeInfo)
                mList.Add(New ResultTypeInfo(EnumResultType.Float, My.Resources.ResultType_Float))
                mList.Add(New ResultTypeInfo(EnumResultType.Integer, My.Resources.ResultType_Integer))
                mList.Add(New ResultTypeInfo(EnumResultType.Text, My.Resources.ResultType_Text))
            End If
            Return mList
        End Get
    End Property

    Public Shared Function GetByType(ResultType As EnumResultType) As ResultTypeInfo
        ' Returns the first entry whose type matches, or Nothing for an enum value other than the
        ' three listed.
        Return List.FirstOrDefault (Function (t) t.ResultType = ResultType)
    End Function

End Class
End Namespace
