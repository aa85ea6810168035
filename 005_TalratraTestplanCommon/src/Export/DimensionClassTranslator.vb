' Exports a dimension class as its display name. The native form returns the same text.
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
Public Class DimensionClassTranslator
    Inherits TranslatorBase

    Public Overrides Function Translate(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As String
        ' ParentValue must convert to Integer with CType, for example a boxed enum or number. That
        ' number is resolved through DimensionClassInfo.GetDimensionClassByType.
        Return CommonTolerances.DimensionClassInfo.GetDimensionClassByType(CType(ParentValue, Integer)).DisplayName
    End Function

    Public Overrides Function TranslateNative(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As Object
        Return Translate(TestStep, ParentValue, ChildPropertyName, ToleranceClass, TypeInfo)
    End Function
End Class
End Namespace
