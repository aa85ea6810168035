' Returns the info objects that describe the values of a supported enum type, with each source
' list cast to IEnumTypeInfo. The type is compared against each known enum in turn, and the first
' match builds a new list. An unsupported type gives an empty list rather than Nothing, so callers
' can enumerate the result without checking it.
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common

#Region " EnumTypeInfoHelper "
    Public Class EnumTypeInfoHelper

        Public Shared Function GetValuesByType(ByVal type As Type) As List(Of IEnumTypeInfo)

            ' Type equality is exact, so only these specific enum types match.
            If type = GetType(EnumDeviationType) Then

                ' Cast(Of IEnumTypeInfo) throws InvalidCastException if any element does not
                ' implement the interface. The same applies to every branch.
                Return DeviationTypeInfo.GetDeviationTypeList().Cast(Of IEnumTypeInfo).ToList()

            ElseIf type = GetType(EnumDimensionType) Then

                Return DimensionTypeInfo.GetList().Cast(Of IEnumTypeInfo).ToList()

            ElseIf type = GetType(EnumDrillPointType) Then

                Return DrillPointTypeInfo.GetList().Cast(Of IEnumTypeInfo).ToList()

            ElseIf type = GetType(EnumDrillType) Then

                Return DrillTypeInfo.GetList().Cast(Of IEnumTypeInfo).ToList()

            ElseIf type = GetType(EnumHoleType) Then

                Return HoleTypeInfo.GetList().Cast(Of IEnumTypeInfo).ToList()

            ElseIf type = GetType(EnumSurfaceType) Then

                Return SurfaceTypeInfo.GetSurfaceTypeList().Cast(Of IEnumTypeInfo).ToList()

            ElseIf type = GetType(EnumHoleTerminationType) Then

                Return HoleTerminationTypeInfo.GetList().Cast(Of IEnumTypeInfo).ToList()

            ElseIf type = GetType(EnumTestStepType) Then

                Return TestStepInfo.GetTypeList().AsEnumerable().Cast(Of IEnumTypeInfo).ToList()

            ElseIf type = GetType(EnumSurfaceDirection) Then

                Return SurfaceDirectionInfo.GetDirectionList().Cast(Of IEnumTypeInfo).ToList()

            ElseIf type = GetType(EnumDimensionClass) Then

                ' This branch reads a shared collection instead of calling a list method. ToList
                ' copies it, so callers cannot change the source.
                Return DimensionClassInfo.DimensionClasses.Cast(Of IEnumTypeInfo).ToList()
            End If

            ' This is the fallback for any type not listed above.
            Return New List(Of IEnumTypeInfo)
        End Function

    End Class
#End Region

End Namespace
