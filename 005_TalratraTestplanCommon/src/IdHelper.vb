' Builds a short id from the first eight hex characters of a new GUID, in upper case.
Namespace Talratra.Testplan.Common
Public Class IdHelper
    Public Shared Function NewId() As String
        Return Guid.NewGuid().ToString().Substring(0, 8).ToUpperInvariant()
    End Function
End Class
End Namespace
