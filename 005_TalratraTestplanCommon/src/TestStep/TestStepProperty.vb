Imports Talratra.Testplan.Common.Properties

Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' The value of one custom property on a test step. Only the field that matches the
    ''' definition's property type is used.
    ''' </summary>
    Public Class TestStepProperty
        Public Sub New(Definition As PropertyDefinition)
            Me.Definition = Definition
        End Sub

        Public ReadOnly Property Definition As PropertyDefinition
        Public Property ValueDouble As Double?
        Public Property ValueInteger As Integer?
        Public Property ValueText As String
        Public Property ValueBoolean As Boolean?
        Public Property ValueList As ListValueDefinition

        ''' <summary>
        ''' The definition and the list entry are shared, not duplicated.
        ''' </summary>
        Public Function Copy() As TestStepProperty
            Return New TestStepProperty(Definition) With {.ValueDouble = ValueDouble, .ValueInteger = ValueInteger, .ValueText = ValueText,
                                                          .ValueBoolean = ValueBoolean, .ValueList = ValueList}
        End Function
    End Class
End Namespace
