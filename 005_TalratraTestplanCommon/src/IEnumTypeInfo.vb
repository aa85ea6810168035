Namespace Talratra.Testplan.Common
''' <summary>
''' Implementers have to map a method to ToString with an explicit Implements clause.
''' </summary>
Public Interface IEnumTypeInfo
    Function ToString() As String
End Interface
End Namespace
