Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' Defines a public class that declares no fields, properties or methods.
    ''' </summary>
    Public Class TestStepExportInfo

    End Class
End Namespace
