Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
''' <summary>
''' Base class for a property translator
''' </summary>
Public MustInherit Class TranslatorBase
    ''' <summary>
    ''' Translation method for complex types
    ''' </summary>
    ''' <param name="TestStep"></param>
    ''' <param name="ParentValue"></param>
    ''' <param name="TypeInfo"></param>
    ''' <returns></returns>
    Public MustOverride Function Translate(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As CommonTolerances.ClassInfo, TypeInfo As ExportTypeInfo) As String

    ''' <summary>
    ''' Call a specialized translate and return a native value
    ''' </summary>
    ''' <param name="TestStep"></param>
    ''' <param name="ParentValue"></param>
    ''' <param name="TypeInfo"></param>
    ''' <returns>native <see cref="Object"/> for simple types or "ExportTranslatedType" for complex types</returns>
    Public MustOverride Function TranslateNative(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As CommonTolerances.ClassInfo, TypeInfo As ExportTypeInfo) As Object
End Class
End Namespace
