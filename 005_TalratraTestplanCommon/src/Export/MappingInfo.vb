' Pairs one export value, fixed at construction, with a column that can be assigned or replaced
' later.
Namespace Talratra.Testplan.Common.Export
Public Class MappingInfo

    Public ReadOnly Property Value As ExportValueBase

    Public Sub New(Value As ExportValueBase)
        Me.Value = Value
    End Sub

    Private _Column As ColumnInfo
    Public Property Column As ColumnInfo
        Get
            Return _Column
        End Get
        Set(value As ColumnInfo)
            _Column = value
        End Set
    End Property

End Class
End Namespace
