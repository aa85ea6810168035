Imports System.Windows.Forms

Namespace Talratra.Testplan.Common.Properties
  ''' <summary>
  ''' ListViewItem for Property.
  ''' </summary>
  Public Class PropertyItem
    Inherits ListViewItem

    Private _Definition As PropertyDefinition

    ''' <summary>
    ''' Creates a new PropertyItem using the given PropertyDefinition.
    ''' </summary>
    Public Sub New(propertyDefinition As PropertyDefinition)
      Definition = propertyDefinition

      ' A new ListViewItem already has one sub item for its own text, so three more give the four
      ' columns RefreshData fills: rank, name, property type and step type.
      SubItems.Add("")
      SubItems.Add("")
      SubItems.Add("")

      RefreshData()
    End Sub

    Public Property Definition As PropertyDefinition
      Get
        Return _Definition
      End Get
      Set
        _Definition = Value
      End Set
    End Property

    ''' <summary>
    ''' Refreshes the data in the current item with the values from the associated PropertyDefinition.
    ''' </summary>
    Public Sub RefreshData()
      SubItems(0).Text = Definition.Rank
      SubItems(1).Text = Definition.DisplayName

      Dim stepType As TestStep.TestStepInfo = TestStep.TestStepInfo.GetByType(Definition.TestStepType)
      Dim propType As PropertyTypeInfo = PropertyTypeInfo.GetByType(Definition.PropertyType)
      ' An unknown property type leaves its column empty, while an unknown step type shows the
      ' undefined text.
      SubItems(2).Text = ""
      If propType IsNot Nothing Then SubItems(2).Text = propType.DisplayName
      SubItems(3).Text = My.Resources.TestStepType_Undefined
      If stepType IsNot Nothing Then SubItems(3).Text = stepType.DisplayName
    End Sub
  End Class
End Namespace
