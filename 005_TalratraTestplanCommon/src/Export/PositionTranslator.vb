' Exports one coordinate of a test step's stamp position, picked by child property name "X" or "Y"
' in any letter case. Translate gives formatted text, while TranslateNative gives the number
' itself.
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
Public Class PositionTranslator
    Inherits TranslatorBase

    Public Overrides Function Translate(TestStep As TestStep.TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As CommonTolerances.ClassInfo, TypeInfo As ExportTypeInfo) As String
        Dim RetVal As Double
        ' Any other name leaves RetVal at 0, which gives "0.00".
        Select Case ChildPropertyName.ToUpperInvariant
            Case "X"
                RetVal = TestStep.StampPosition.X
            Case "Y"
                RetVal = TestStep.StampPosition.Y
        End Select
        ' "N2" uses the current culture with two decimals and group separators, so 1234.5 becomes
        ' "1,234.50" under an English culture.
        Return RetVal.ToString("N2")

    End Function

    Public Overrides Function TranslateNative(TestStep As TestStep.TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As CommonTolerances.ClassInfo, TypeInfo As ExportTypeInfo) As Object
        ' The nullable type lets an unmatched name return Nothing here rather than the 0 that
        ' Translate formats.
        Dim RetVal As Double?
        Select Case ChildPropertyName.ToUpperInvariant
            Case "X"
                RetVal = TestStep.StampPosition.X
            Case "Y"
                RetVal = TestStep.StampPosition.Y
        End Select
        Return RetVal
    End Function
End Class
End Namespace
