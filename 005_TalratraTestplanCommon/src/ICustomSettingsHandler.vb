Namespace Talratra.Testplan.Common
''' <summary>
''' Implementers expose a read-only Name and accept a replacement settings path as a string.
''' </summary>
Public Interface ICustomSettingsHandler
    ReadOnly Property Name As String
    Sub UpdateCommonSettingsPath(NewSettingsPath As String)
End Interface
End Namespace
