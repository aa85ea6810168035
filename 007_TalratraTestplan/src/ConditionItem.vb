' Shows one condition as a list view row, with its type name, value and negate flag in three
' columns. RefreshData copies these from the held ConditionInfo again, so call it after that
' object is edited.
Imports System.Windows.Forms

Public Class ConditionItem
    Inherits ListViewItem

    Public Sub New(ByVal Condition As ConditionInfo)
        mCondition = Condition

        Me.Text = ""
        SubItems.Add("")
        SubItems.Add("")

        RefreshData()
    End Sub

    Public ReadOnly Property Condition As ConditionInfo
        Get
            Return mCondition
        End Get
    End Property
    Private mCondition As ConditionInfo

    Public Sub RefreshData()
        Me.Text = Condition.Type.DisplayName
        SubItems(1).Text = Condition.Value
        SubItems(2).Text = Condition.Negate
    End Sub

End Class
