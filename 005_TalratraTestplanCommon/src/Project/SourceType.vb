' Keeps a shared registry of parameter source types keyed by integer, seeded with two built-in
' negative keys and extendable at run time. Each key maps to one instance, so callers can compare
' source types by reference.
Namespace Talratra.Testplan.Common.Project
Public Class SourceType
    Public Const SOURCE_EDITOR As Integer = -1
    Public Const SOURCE_MANUAL As Integer = -2

    Private Sub New(Key As Integer, DisplayName As String)
        _Key = Key
        _DisplayName = DisplayName
    End Sub

    Private Shared mList As List(Of SourceType)

    Private _Key As Integer
    Public ReadOnly Property Key As Integer
        Get
            Return _Key
        End Get
    End Property

    Private _DisplayName As String
    Public ReadOnly Property DisplayName As String
        Get
            Return _DisplayName
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

    ''' <summary>
    ''' When the key already exists, returns the registered instance, keeping its original display
    ''' name and ignoring the new one.
    ''' </summary>
    Public Shared Function AddSourceType(Key As Integer, DisplayName As String) As SourceType
        Dim Result As SourceType = GetByKey(Key)
        If Result Is Nothing Then
            Result = New SourceType(Key, DisplayName)
            GetList.Add(Result)
        End If
        Return Result
    End Function

    Public Shared Function GetList() As List(Of SourceType)
        If mList Is Nothing Then
            mList = New List(Of SourceType)
            mList.Add(New SourceType(SOURCE_EDITOR, My.Resources.SourceType_Editor))
            mList.Add(New SourceType(SOURCE_MANUAL, My.Resources.SourceType_Manual))
        End If
        Return mList
    End Function

    ''' <summary>
    ''' Returns Nothing for an unregistered key, which SettingsHandler relies on to drop unknown
    ''' rows.
    ''' </summary>
    Public Shared Function GetByKey(Key As Integer) As SourceType
        Return GetList.FirstOrDefault(Function(t) t.Key = Key)
    End Function

End Class
End Namespace
