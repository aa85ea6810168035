' Exports the nominal value of a value test step, formatted with the step's precision as text or
' unformatted as a native value.
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
Public Class SimpleValueTranslator
    Inherits TranslatorBase

    Public Overrides Function Translate(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As CommonTolerances.ClassInfo, TypeInfo As ExportTypeInfo) As String
        Dim ValueTestStep = DirectCast(TestStep, TestStepValue)
        ' ParentValue is ignored; the number comes from the step itself. For example, a Precision
        ' of 3 gives the format "N3", so 2.5 becomes 2.500.
        Return ValueTestStep.NominalValue.ToString("N" & ValueTestStep.Precision)
    End Function

    Public Overrides Function TranslateNative(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As CommonTolerances.ClassInfo, TypeInfo As ExportTypeInfo) As Object
        Dim ValueTestStep = DirectCast(TestStep, TestStepValue)
        ' The native result is not rounded to Precision.
        Return ValueTestStep.NominalValue
    End Function
End Class
End Namespace
