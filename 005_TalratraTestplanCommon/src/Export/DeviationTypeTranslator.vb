' Exports the display name of the deviation type held by a nominal value. The native form returns
' the same string.
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
Public Class DeviationTypeTranslator
    Inherits TranslatorBase
    Public Overrides Function Translate(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As String
        ' ParentValue must be a NominalValue. Its Deviation's type is looked up through
        ' DeviationTypeInfo, and only the DisplayName is returned.
        Return DeviationTypeInfo.GetDeviationType(DirectCast(ParentValue, NominalValue).Deviation.DeviationType).DisplayName
    End Function

    Public Overrides Function TranslateNative(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As Object
        ' There is no separate native value, so native export also receives the display text.
        Return Translate(TestStep, ParentValue, ChildPropertyName, ToleranceClass, TypeInfo)
    End Function
End Class
End Namespace
