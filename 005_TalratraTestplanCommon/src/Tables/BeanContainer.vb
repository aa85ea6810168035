Namespace Talratra.Testplan.Common.Tables

    ''' <summary>
    ''' Column definition Data
    ''' </summary>
    Public Class ColumnDefinitionInfo
#Region "Automatic generated properties"

        ''' <summary>
        ''' gets and sets id
        ''' </summary>
        Public Property Id As String
        ''' <summary>
        ''' gets and sets name
        ''' </summary>
        Public Property Name As String = ""
        ''' <summary>
        ''' gets and sets width
        ''' </summary>
        Public Property Width As Double = 20
        ''' <summary>
        ''' gets and sets rank
        ''' </summary>
        Public Property Rank As Integer = 0
        ''' <summary>
        ''' gets and sets format string
        ''' </summary>
        Public Property FormatString As String = ""
        ''' <summary>
        ''' gets and sets alignment
        ''' </summary>
        Public Property Alignment As EnumColumnAlignment = EnumColumnAlignment.Center
        ''' <summary>
        ''' gets and sets value
        ''' </summary>
        Public Property ValueLine1 As String = ""
        ''' <summary>
        ''' gets and sets value
        ''' </summary>
        Public Property ValueLine2 As String = ""
#End Region
    End Class

    ''' <summary>
    ''' Row definition Data
    ''' </summary>
    Public Class RowDefinitionInfo

        Public Property Id As String
        Public Property Rank As Integer = 0
        Public Property Header As Boolean = False
        ''' <summary>
        ''' Rows default to left alignment, while columns default to center.
        ''' </summary>
        Public Property Alignment As EnumColumnAlignment = EnumColumnAlignment.Left
        Public Property Values As String = ""
    End Class

    ''' <summary>
    ''' Sort column item by rank
    ''' </summary>
    Public Class SortColumnByRank
        Implements IComparer(Of ColumnDefinitionInfo)

        Public Function Compare(x As ColumnDefinitionInfo, y As ColumnDefinitionInfo) As Integer Implements IComparer(Of ColumnDefinitionInfo).Compare
            ' Sorts by rank in ascending order. Equal ranks compare as 0, and List(Of T).Sort is
            ' not stable, so columns that share a rank may come out in any order. Neither argument
            ' may be Nothing.
            Return x.Rank.CompareTo(y.Rank)
        End Function

    End Class

    ''' <summary>
    ''' Sort row item by rank
    ''' </summary>
    Public Class SortRowByRank
        Implements IComparer(Of RowDefinitionInfo)

        Public Function Compare(x As RowDefinitionInfo, y As RowDefinitionInfo) As Integer Implements IComparer(Of RowDefinitionInfo).Compare
            ' Same rule as for columns: ascending rank, with no defined order among rows of equal
            ' rank.
            Return x.Rank.CompareTo(y.Rank)
        End Function

    End Class

End Namespace
