' Exports the text of a text test step, trimmed and prefixed with an apostrophe. Empty or blank
' text yields an empty string in both forms.
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
Public Class TextTranslator
    Inherits TranslatorBase

    Public Overrides Function Translate(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As String
        Dim Text = ""
        Dim TextTestStep As TestStepText = DirectCast(TestStep, TestStepText)
        ' Trim treats Nothing as an empty string, so Nothing, empty and whitespace-only text all
        ' return "".
        If Not Trim(TextTestStep.Text) = "" Then
            ' Trimmed text gets a leading apostrophe. For example, "  abc " becomes "'abc".
            Text = "'" + Trim(TextTestStep.Text)
        End If

        Return Text
    End Function

    Public Overrides Function TranslateNative(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As Object
        Return Translate(TestStep, ParentValue, ChildPropertyName, ToleranceClass, TypeInfo)
    End Function
End Class
End Namespace
