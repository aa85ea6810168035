' Turns the deviation of a nominal value into export output, as text through Translate or as a
' native value through TranslateNative. Both cast the parent value to NominalValue and pass it to
' Deviation together with the child property name, the tolerance class and a dimension class. The
' dimension class comes from the test step unless the export type info names a property that
' overrides it.
Imports Talratra.Testplan.Common.JALNENOR
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
Public Class DeviationTranslator
    Inherits TranslatorBase


    Public Overrides Function Translate(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As String
        ' DirectCast throws InvalidCastException when ParentValue is not a NominalValue, so this
        ' translator only fits nominal-value entries.
        Return Deviation.GetDeviationValue(DirectCast(ParentValue, NominalValue),
                                           ChildPropertyName,
                                           GetDimensionClass(TestStep, TypeInfo),
                                           ToleranceClass)
    End Function

    Public Overrides Function TranslateNative(TestStep As TestStepBase, ParentValue As Object, ChildPropertyName As String, ToleranceClass As ClassInfo, TypeInfo As ExportTypeInfo) As Object
        Return Deviation.GetDeviationValueNative(DirectCast(ParentValue, NominalValue),
                                           ChildPropertyName,
                                           GetDimensionClass(TestStep, TypeInfo),
                                           ToleranceClass)
    End Function

    Private Function GetDimensionClass(TestStep As TestStepBase, TypeInfo As ExportTypeInfo) As DimensionClassInfo
        Dim DimensionClass = CommonTolerances.DimensionClassInfo.GetDimensionClassByType(TestStep.DimensionClass)

        ' A Nothing TypeInfo or a Nothing override property keeps the step's own DimensionClass.
        ' Otherwise that property's value, read from this test step and converted to Integer,
        ' selects the class instead.
        If Not (TypeInfo Is Nothing) AndAlso Not (TypeInfo.OverwriteDimensionClassProperty Is Nothing) Then
            DimensionClass = CommonTolerances.DimensionClassInfo.GetDimensionClassByType(CType(TypeInfo.OverwriteDimensionClassProperty.GetValue(TestStep), Integer))
        End If

        Return DimensionClass
    End Function
End Class
End Namespace
