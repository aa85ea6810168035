' Holds one indexed key/value entry together with its Project.ParameterDefinition as an immutable
' record. The constructor sets all four fields once, and the read-only properties only return
' them, so an instance cannot change after it is created.
Namespace Talratra.Testplan.Common
Public Class MetaDataInfo
    Private _Index As Integer
    Private _Key As String
    Private _Value As String
    Private _Definition As Project.ParameterDefinition

    ''' <summary>
    ''' Arguments are stored exactly as given, with no checks, so Nothing for Key, Value or
    ''' Definition is kept as is.
    ''' </summary>
    Public Sub New(Index As Integer, Key As String, Value As String, Definition As Project.ParameterDefinition)
        _Index = Index
        _Key = Key
        _Value = Value
        _Definition = Definition
    End Sub

    Public ReadOnly Property Index As Integer
        Get
            Return _Index
        End Get
    End Property

    Public ReadOnly Property Key As String
        Get
            Return _Key
        End Get
    End Property

    Public ReadOnly Property Value As String
        Get
            Return _Value
        End Get
    End Property

    Public ReadOnly Property Definition As Project.ParameterDefinition
        Get
            Return _Definition
        End Get
    End Property
End Class
End Namespace
