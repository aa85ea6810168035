' Pairs each table column alignment value with a localized display name and keeps one shared,
' lazily built list of these pairs. ToString returns the display name, so a combo box holding
' these objects shows that text directly.
Namespace Talratra.Testplan.Common
Public Class ColumnAlignmentInfo

    Private Shared mList As List(Of ColumnAlignmentInfo)

    Private _AlignmentType As Tables.EnumColumnAlignment
    Private _DisplayName As String

    Private Sub New(AlignmentType As Tables.EnumColumnAlignment, DisplayName As String)
        _AlignmentType = AlignmentType
        _DisplayName = DisplayName
    End Sub

    Public ReadOnly Property AlignmentType As Tables.EnumColumnAlignment
        Get
            Return _AlignmentType
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Return _DisplayName
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

    ''' <summary>
    ''' Searches the shared list for the matching alignment and returns Nothing when there is no
    ''' match. No return type is declared, so the result is typed as Object.
    ''' </summary>
    Public Shared Function GetByType(AlignmentType As Tables.EnumColumnAlignment)
        Return GetList.FirstOrDefault(Function(t) t.AlignmentType = AlignmentType)
    End Function

    Public Shared Function GetList() As List(Of ColumnAlignmentInfo)
        ' The list is built on the first call only. Entry order sets combo box order, so Center is
        ' index 0.
        If mList Is Nothing Then
            mList = New List(Of ColumnAlignmentInfo)

            mList.Add(New ColumnAlignmentInfo(Tables.EnumColumnAlignment.Center, My.Resources.ColumnAlignment_Center))
            mList.Add(New ColumnAlignmentInfo(Tables.EnumColumnAlignment.Left, My.Resources.ColumnAlignment_Left))
            mList.Add(New ColumnAlignmentInfo(Tables.EnumColumnAlignment.Right, My.Resources.ColumnAlignment_Right))

        End If
        Return mList
    End Function
End Class
End Namespace
