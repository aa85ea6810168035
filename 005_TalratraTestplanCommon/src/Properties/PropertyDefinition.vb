Namespace Talratra.Testplan.Common.Properties
  ''' <summary>
  ''' Defines a property.
  ''' </summary>
  Public Class PropertyDefinition
    ''' <summary>
    ''' These defaults stay in place when a stored row has no step type or rank: text property,
    ''' undefined step type, rank 0.
    ''' </summary>
    Public Sub New()
      PropertyType = EnumPropertyType.Text
      TestStepType = TestStep.EnumTestStepType.Undefined
      Rank = 0
    End Sub

    ''' <summary>
    ''' Unique Id of the property.
    ''' </summary>
    Public Property Id As Guid

    Private _DisplayName As String
    ''' <summary>
    ''' Name which is used in the GUI.
    ''' </summary>
    Public Property DisplayName As String
      Get
        Return _DisplayName
      End Get
      Set
        _DisplayName = Value
      End Set
    End Property

    Private _CalculationName As String
    ''' <summary>
    ''' Name which is used in the formulas of the application.
    ''' </summary>
    Public Property CalculationName As String
      Get
        Return _CalculationName
      End Get
      Set
        _CalculationName = Value
      End Set
    End Property

    ''' <summary>
    ''' Formula reference form; for example, a CalculationName of Weight gives {Weight}, and Nothing
    ''' gives {}. The property is untyped, so callers receive Object.
    ''' </summary>
    Public ReadOnly Property CalculationShortName
      Get
        Return "{" + CalculationName + "}"
      End Get
    End Property

    ''' <summary>
    ''' Type of the property. Determines the type of the value and the infomations which are included while creating/editing a property.
    ''' </summary>
    Public Property PropertyType As EnumPropertyType

    ''' <summary>
    ''' Limits the usage of the property to a specific type of TestStep.
    ''' </summary>
    Public Property TestStepType As TestStep.EnumTestStepType
    Public Property Rank As Integer

    ''' <summary>
    ''' Created once and never replaced; callers edit this same list, and Save writes the values in
    ''' its current order.
    ''' </summary>
    Private _ListValues As New List(Of ListValueDefinition)
    Public ReadOnly Property ListValues As List(Of ListValueDefinition)
      Get
        Return _ListValues
      End Get
    End Property
  End Class
End Namespace
