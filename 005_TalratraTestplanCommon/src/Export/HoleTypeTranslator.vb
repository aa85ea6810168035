' Exports a hole test step's hole type as its display name. The value comes from the test step,
' not from the parent value or child property name, and the native form is the same string.
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
Public Class HoleTypeTranslator
    Inherits TranslatorBase

    Public Overrides Function Translate(TestStep As TestStep.TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As CommonTolerances.ClassInfo, TypeInfo As ExportTypeInfo) As String
        ' The test step must be a TestStepHole, or DirectCast throws InvalidCastException.
        Return HoleTypeInfo.GetByType(DirectCast(TestStep, TestStepHole).HoleType).DisplayName
    End Function

    Public Overrides Function TranslateNative(TestStep As TestStep.TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As CommonTolerances.ClassInfo, TypeInfo As ExportTypeInfo) As Object
        Return Translate(TestStep, ParentValue, ChildPropertyName, ToleranceClass, TypeInfo)
    End Function
End Class
End Namespace
