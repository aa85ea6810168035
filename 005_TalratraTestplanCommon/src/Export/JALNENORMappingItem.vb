' Shows one export value as a two-column ListView row: its display name, then its mapped JALNENOR
' keys or a not-mapped text. The row keeps no copy of the keys, so call RefreshData again after
' the MappingInfo lists change.
Imports System.Windows.Forms

Namespace Talratra.Testplan.Common.Export
    ''' <summary>
    ''' ListView item to display mapping information
    ''' </summary>
    Public Class JALNENORMappingItem
        Inherits ListViewItem

        Private _Mapping As JALNENOR.MappingInfo

        Public Sub New(Mapping As JALNENOR.MappingInfo)
            MyBase.new
            _Mapping = Mapping

            Me.Text = ""
            ' Creates the second cell, which RefreshData writes through SubItems(1).
            Me.SubItems.Add("")
            Call RefreshData()
        End Sub

        Public ReadOnly Property Mapping As JALNENOR.MappingInfo
            Get
                Return _Mapping
            End Get
        End Property

        Public Sub RefreshData()
            Me.Text = Mapping.Value.DisplayName
            If Mapping.JALNENORValues.Count = 0 Then
                Me.SubItems(1).Text = My.Resources.Export_ValueNotMapped
            Else
                ' Keys A and B become "A, B". The Count check above keeps Aggregate from running
                ' on an empty list, where it would throw.
                Me.SubItems(1).Text = Mapping.JALNENORValues.Select(Function(v) v.Key).Aggregate(Function(a, b) a & ", " & b)
            End If
        End Sub
    End Class
End Namespace
