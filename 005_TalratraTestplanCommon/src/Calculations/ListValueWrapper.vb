' Wraps an IEnumTypeInfo so combo boxes show it as "Id - DisplayName", for example "3 - " followed
' by the display name.
Namespace Talratra.Testplan.Common.Calculations
Public Class ListValueWrapper


    Public Sub New(ListValue As Talratra.Testplan.Common.IEnumTypeInfo)
        _Value = ListValue
    End Sub


    Public ReadOnly Property Value As IEnumTypeInfo

    Public Overrides Function ToString() As String
        Return Value.Id & " - " & Value.DisplayName
    End Function

End Class
End Namespace
