' Contract for enum-like types that expose a numeric Id, a display name and ToString.
Namespace Talratra.Testplan.Common
Public Interface IEnumTypeInfo
    ReadOnly Property Id As Integer
    ReadOnly Property DisplayName As String
    Function ToString() As String
End Interface
End Namespace
