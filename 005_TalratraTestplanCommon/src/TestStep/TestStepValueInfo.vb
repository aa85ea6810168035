Imports System.Reflection

Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' One measurable value of a step type, found through the TestStepValue attributes on its
    ''' properties, with the related deviation and precision properties.
    ''' </summary>
    Public Class TestStepValueInfo
        ''' <summary>
        ''' Filled per step type on the first request and kept.
        ''' </summary>
        Private Shared mValues As New Dictionary(Of Type, List(Of TestStepValueInfo))

        Private Sub New(ID As Guid, DisplayName As String, ValueProperty As PropertyInfo, DeviationProperty As PropertyInfo, PrecisionProperty As PropertyInfo, DisplayTypeHelper As DisplayTypeHelper)
            Me.ID = ID
            Me.DisplayName = DisplayName
            Me.ValueProperty = ValueProperty
            Me.DeviationProperty = DeviationProperty
            Me.PrecisionProperty = PrecisionProperty
            Me.DisplayTypeHelper = DisplayTypeHelper
        End Sub

        Public ReadOnly Property ID As Guid
        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property ValueProperty As PropertyInfo
        ''' <summary>
        ''' Nothing when the attribute names no deviation property or the type has none of that name.
        ''' </summary>
        Public ReadOnly Property DeviationProperty As PropertyInfo
        Public ReadOnly Property PrecisionProperty As PropertyInfo
        ''' <summary>
        ''' Nothing unless the attribute gives a display type.
        ''' </summary>
        Public ReadOnly Property DisplayTypeHelper As DisplayTypeHelper

        Public Overrides Function ToString() As String
            Return DisplayName
        End Function

        ''' <summary>
        ''' Reflection runs once per type; later calls return the same list.
        ''' </summary>
        Public Shared Function GetValueListByType(Type As Type) As List(Of TestStepValueInfo)
            Dim list As List(Of TestStepValueInfo) = Nothing
            If Not mValues.TryGetValue(Type, list) Then
                list = New List(Of TestStepValueInfo)
                For Each info In Type.GetProperties()
                    For Each attribute As TestStepValueAttribute In info.GetCustomAttributes(GetType(TestStepValueAttribute), True)
                        list.Add(New TestStepValueInfo(attribute.ID, attribute.DisplayName, info,
                                                       If(attribute.DeviationProperty = "", Nothing, Type.GetProperty(attribute.DeviationProperty)),
                                                       If(attribute.PrecisionProperty = "", Nothing, Type.GetProperty(attribute.PrecisionProperty)),
                                                       If(attribute.DisplayType Is Nothing, Nothing, New DisplayTypeHelper(attribute.DisplayType))))
                    Next
                Next
                mValues.Add(Type, list)
            End If
            Return list
        End Function
    End Class
End Namespace
