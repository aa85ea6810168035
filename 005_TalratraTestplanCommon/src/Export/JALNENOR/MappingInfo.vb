Namespace Talratra.Testplan.Common.Export.JALNENOR
    ''' <summary>
    ''' Holds one export value with its JALNENOR keys and linked value mappings; both lists start empty
    ''' and are filled in place.
    ''' </summary>
    Public Class MappingInfo
        ''' <summary>
        ''' Value to map
        ''' </summary>
        Public ReadOnly Property Value As ExportValueBase
        ''' <summary>
        ''' Mapped JALNENOR keys
        ''' </summary>
        Public ReadOnly Property JALNENORValues As New List(Of Common.JALNENOR.ValueInfo)
        ''' <summary>
        ''' All linked value mappings
        ''' </summary>
        Public ReadOnly Property ValueMappings As New List(Of ValueMappingInfo)

        Public Sub New(Value As ExportValueBase)
            MyBase.New
            Me.Value = Value
        End Sub
    End Class
End Namespace
