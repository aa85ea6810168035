' Describes a testplan type by its key, display name and layer. Each instance gets its own stamp
' settings, and ToString returns the display name.
Namespace Talratra.Testplan.Common.TestplanTypes
Public Class TestplanType
    Public Property Key As String = ""

    Public ReadOnly Property FullKey As String
        Get
            ' An empty key gives an empty prefix; otherwise key "A" gives "A_".
            If Key = "" Then Return ""
            Return Key & "_"
        End Get
    End Property

    Public Property DisplayName As String
    Public Property Layer As String
    Public Property StampDefinition As New StampDefinition

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function
End Class
End Namespace
