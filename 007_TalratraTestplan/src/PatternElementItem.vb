' Shows a pattern element as a list row: position, name, the three flags as Boolean text,
' dimension class display name and target name.
Imports Talratra.Testplan.Common.CommonTolerances

Public Class PatternElementItem
    Inherits Windows.Forms.ListViewItem

    Private mElement As PatternElementInfo

    ''' <summary>
    ''' Creates all six subitems up front, because RefreshData writes to SubItems(1) through
    ''' SubItems(6) by index.
    ''' </summary>
    Public Sub New(Element As PatternElementInfo)
        mElement = Element
        Me.Text = ""
        Me.SubItems.Add("")
        Me.SubItems.Add("")
        Me.SubItems.Add("")
        Me.SubItems.Add("")
        Me.SubItems.Add("")
        Me.SubItems.Add("")
        RefreshData()
    End Sub

    Public ReadOnly Property Element As PatternElementInfo
        Get
            Return mElement
        End Get
    End Property

    Public Sub RefreshData()

        Me.Text = Element.Position
        Me.SubItems(1).Text = Element.Name
        Me.SubItems(2).Text = Element.Exported
        Me.SubItems(3).Text = Element.Quantity
        Me.SubItems(4).Text = Element.Tolerance
        ' The cell shows the display name looked up for the class, not the raw enum value.
        Dim ClassInfo As DimensionClassInfo = DimensionClassInfo.GetDimensionClassByType(Element.DimensionClass)
        Me.SubItems(5).Text = ClassInfo.DisplayName
        ' The target cell is cleared explicitly, so a refresh after removing a target does not
        ' leave the old name behind.
        If Element.TargetValue Is Nothing Then
            Me.SubItems(6).Text = ""
        Else
            Me.SubItems(6).Text = Element.TargetValue.DisplayName
        End If

    End Sub

End Class
