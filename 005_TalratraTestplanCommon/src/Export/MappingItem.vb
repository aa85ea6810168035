' Shows an export value beside the name of the column it is mapped to, as a two-cell ListView row.
' The constructor adds the second cell and fills both cells through RefreshData. Call RefreshData
' again after the mapping's column changes.
Imports System.Windows.Forms

Namespace Talratra.Testplan.Common.Export
    ''' <summary>
    ''' ListView item to display mapping information
    ''' </summary>
    Public Class MappingItem
        Inherits ListViewItem

        Private mMapping As MappingInfo

        Public Sub New(Mapping As MappingInfo)
            mMapping = Mapping

            Text = ""
            ' This placeholder cell must exist before RefreshData writes SubItems(1).
            SubItems.Add("")
            RefreshData
        End Sub

        Public ReadOnly Property Mapping As MappingInfo
            Get
                Return mMapping
            End Get
        End Property

        Public Sub RefreshData()
            Text = Mapping.Value.DisplayName
            ' A mapping without a column shows the not-mapped resource text instead of a column
            ' name.
            If Mapping.Column Is Nothing Then
                SubItems(1).Text = My.Resources.Export_ValueNotMapped
            Else
                SubItems(1).Text = Mapping.Column.Name
            End If
        End Sub
    End Class
End Namespace
