' Shows one parameter definition as a list view row with columns for name, type, default value and
' source type.
Imports Talratra.Testplan.Common.Project

Namespace Talratra.Testplan.Common
Public Class ProjectParameterDefinitionItem
    Inherits ListViewItem

    Public Sub New(Definition As ParameterDefinition)
        ' A new ListViewItem already has one sub item for its own text, so adding three more gives
        ' the four columns, indexed 0 to 3, that RefreshData fills.
        SubItems.Add("")
        SubItems.Add("")
        SubItems.Add("")
        _Definition = Definition
        RefreshData()
    End Sub

    Private _Definition As ParameterDefinition
    Public ReadOnly Property Definition As ParameterDefinition
        Get
            Return _Definition
        End Get
    End Property

    Public Sub RefreshData()
        Me.SubItems(0).Text = Definition.DisplayName
        Me.SubItems(1).Text = ParameterTypeInfo.GetByType(Definition.ParameterType)?.ToString
        Me.SubItems(2).Text = Definition.DefaultValue
        Me.SubItems(3).Text = Definition.SourceType.DisplayName
    End Sub
End Class
End Namespace
