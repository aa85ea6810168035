' Wraps an export value so list controls show its display name and calculation short name,
' separated by a space.
Namespace Talratra.Testplan.Common.Calculations
Public Class ValueItem

    Public Sub New(exportValue As Export.ExportValueBase)
        _Value = exportValue
    End Sub


    Public ReadOnly Property Value As Export.ExportValueBase


    Public Overrides Function ToString() As String
        Return Value.DisplayName & " " & Value.CalculationShortName
    End Function

End Class
End Namespace
