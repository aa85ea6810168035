' Exports the drill point type of a hole test step as its display name, and returns the same text
' for native export.
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
Public Class DrillPointTypeTranslator
    Inherits TranslatorBase
    Public Overrides Function Translate(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As String
        ' ParentValue is ignored here. The test step itself must be a TestStepHole, and the result
        ' of GetByType is cast to DrillPointTypeInfo to reach DisplayName.
        Return CType(DrillPointTypeInfo.GetByType(DirectCast(TestStep, TestStepHole).DrillPointType), DrillPointTypeInfo).DisplayName
    End Function

    Public Overrides Function TranslateNative(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As Object
        Return Translate(TestStep, ParentValue, ChildPropertyName, ToleranceClass, TypeInfo)
    End Function
End Class
End Namespace
