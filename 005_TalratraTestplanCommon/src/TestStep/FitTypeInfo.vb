' Maps the three fit enum values to fixed English labels and offers a lazily cached list plus a
' lookup by value. Unlike the drill type info classes, it does not implement IEnumTypeInfo and has
' no Id or helper attributes, and its labels are literal strings rather than resources.
Namespace Talratra.Testplan.Common.TestStep

    Public Class FitTypeInfo

        Private Shared mList As List(Of FitTypeInfo)

        Private _FitType As EnumFitType
        Private _DisplayName As String

        Private Sub New(Type As EnumFitType, DisplayName As String)
            _FitType = Type
            _DisplayName = DisplayName
        End Sub

        Public ReadOnly Property FitType As EnumFitType
            Get
                Return _FitType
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

        Public Shared Function GetList() As List(Of FitTypeInfo)
            ' The first call creates the shared list, and later calls return the same instance.
            If mList Is Nothing Then
                mList = New List(Of FitTypeInfo)
                mList.Add(New FitTypeInfo(EnumFitType.Close, "Close"))
                mList.Add(New FitTypeInfo(EnumFitType.Normal, "Normal"))
                mList.Add(New FitTypeInfo(EnumFitType.Loose, "Loose"))
            End If
            Return mList
        End Function

        Public Shared Function GetByType(FitType As EnumFitType) As FitTypeInfo
            ' Returns Nothing for any value other than Close, Normal or Loose.
            Return GetList().FirstOrDefault(Function(t) t.FitType = FitType)
        End Function

    End Class

End Namespace
