' Exports the value of a nominal value. As text it is formatted with the nominal value's own
' precision; as a native value it is returned unformatted.
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
Public Class NominalValueTranslatorExt
    Inherits TranslatorBase

    Public Overrides Function Translate(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As String
        Dim NominalValue = DirectCast(ParentValue, NominalValue)
        ' The "N" format with the stored precision rounds and groups the number. For example, a
        ' precision of 2 turns 1234.5 into 1,234.50 under a culture with comma grouping.
        Return NominalValue.Value.Value.ToString("N" & NominalValue.Precision)
    End Function

    Public Overrides Function TranslateNative(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As Object
        Dim NominalValue = DirectCast(ParentValue, NominalValue)
        ' Unlike Translate, this returns Value itself, not rounded to Precision.
        Return NominalValue.Value
    End Function
End Class
End Namespace
