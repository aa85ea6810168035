Namespace Talratra.Testplan.Common
''' <summary>
''' Custom tolerance info
''' </summary>
Public Class CustomToleranceInfo

    ''' <summary>
    ''' Gets or sets minimum value of tolerance
    ''' </summary>
    Public Property MinValue() As Double

    ''' <summary>
    ''' Gets or sets maximum value of tolerance
    ''' </summary>
    Public Property MaxValue() As Double

    ''' <summary>
    ''' Gets or sets unit of tolerance
    ''' </summary>
    Public Property Unit() As Units.Unit

End Class
End Namespace
