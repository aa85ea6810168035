' A single shared, writable scale factor that starts at 1.0 and is used without any instance.
Namespace Talratra.Testplan.Common
Public Class ResolutionHelper

    Public Shared Property ScaleFactor As Double = 1.0
End Class
End Namespace
