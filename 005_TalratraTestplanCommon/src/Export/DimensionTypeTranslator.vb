' Turns a dimension type into its shortcut text for export. The value comes either from a named
' property of the parent value or from the parent value itself, and the native form is the same
' string.
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
Public Class DimensionTypeTranslator
    Inherits TranslatorBase

    Public Overrides Function Translate(TestStep As TestStep.TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As CommonTolerances.ClassInfo, TypeInfo As ExportTypeInfo) As String
        Dim dimType As EnumDimensionType
        ' A non-empty name is read by reflection and must name a readable property on the parent's
        ' runtime type. Without a name, the parent must already be the dimension type.
        If Not ChildPropertyName = "" Then
            dimType = ParentValue.GetType.GetProperty(ChildPropertyName).GetValue(ParentValue, Nothing)
        Else
            dimType = ParentValue
        End If
        Return DimensionTypeInfo.GetByType(dimType).ShortCut

    End Function

    Public Overrides Function TranslateNative(TestStep As TestStep.TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As CommonTolerances.ClassInfo, TypeInfo As ExportTypeInfo) As Object
        ' There is no separate native form here, so exporters that ask for a native value get the
        ' shortcut string.
        Return Translate(TestStep, ParentValue, ChildPropertyName, ToleranceClass, TypeInfo)
    End Function
End Class
End Namespace
