Imports System.Windows.Forms

Namespace Talratra.Testplan.Common.Properties
  ''' <summary>
  ''' ListViewItem for ListValueDefinitions.
  ''' </summary>
  Public Class ListValueItem
    Inherits ListViewItem

    Private _Value As ListValueDefinition

    ''' <summary>
    ''' Creates a ListValueItem using the given ListValueDefinition.
    ''' </summary>
    Public Sub New(Value As ListValueDefinition)
      _Value = Value

      ' Adds the second column, for the display name; sub item 0 is the item's own text and holds
      ' the Id.
      SubItems.Add("")

      RefreshData()

    End Sub

    Public ReadOnly Property Value As ListValueDefinition
      Get
        Return _Value
      End Get
    End Property

    ''' <summary>
    ''' Refreshes the data in the current item with the values from the associated ListValueDefinition.
    ''' </summary>
    Public Sub RefreshData()
      ' Call after editing the definition; the row never updates itself.
      SubItems(0).Text = Value.Id.ToString()
      SubItems(1).Text = Value.DisplayName
    End Sub
  End Class
End Namespace
