' Shows a list view row with a condition's type, value and negate flag, plus a fourth column for a
' check result. The result is fixed when the item is built, while the other columns are reread on
' RefreshData.
Imports System.Windows.Forms

Public Class ConditionResultItem
    Inherits ListViewItem

    Public Sub New(ByVal Condition As ConditionInfo, ByVal Result As Boolean)
        mCondition = Condition
        mResult = Result
        ' Three empty subitems are added so that indexes 1 to 3 already exist when RefreshData
        ' writes them.
        Me.Text = ""
        SubItems.Add("")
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
    Private mResult As Boolean

    Public Sub RefreshData()
        Me.Text = Condition.Type.DisplayName
        SubItems(1).Text = Condition.Value
        SubItems(2).Text = Condition.Negate
        SubItems(3).Text = mResult
    End Sub

End Class
