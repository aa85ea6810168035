' Exports a test step type as its display name, and returns the same text for native export.
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
Public Class TestStepTypeTranslator
    Inherits TranslatorBase

    Public Overrides Function Translate(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As String
        ' ParentValue must convert to EnumTestStepType. The name comes from TestStepInfo, not from
        ' the step passed in.
        Return TestStepInfo.GetByType(CType(ParentValue, EnumTestStepType)).DisplayName
    End Function

    Public Overrides Function TranslateNative(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As Object
        Return Translate(TestStep, ParentValue, ChildPropertyName, ToleranceClass, TypeInfo)
    End Function
End Class
End Namespace
