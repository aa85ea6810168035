' Shows one parameter and its mapped JALNENOR keys as a two-cell ListView row, filled from a
' ParameterMappingInfo. The constructor adds the second cell and then calls RefreshData. Because
' JALNENORValues is filled in place, the text updates only when RefreshData is called again.
Imports System.Windows.Forms
Imports Talratra.Testplan.Common.Export.JALNENOR

Namespace Talratra.Testplan.Common.Export

    ''' <summary>
    ''' ListView item to display parameter mapping information
    ''' </summary>
    Public Class JALNENORParameterMappingItem
        Inherits ListViewItem

        Private _Mapping As ParameterMappingInfo

        Public Sub New(Mapping As ParameterMappingInfo)
            MyBase.new
            _Mapping = Mapping

            Me.Text = ""
            ' Without this cell, SubItems(1) in RefreshData would be out of range.
            Me.SubItems.Add("")
            Call RefreshData()
        End Sub

        Public ReadOnly Property Mapping As ParameterMappingInfo
            Get
                Return _Mapping
            End Get
        End Property

        Public Sub RefreshData()
            Me.Text = Mapping.Parameter.DisplayName
            If Mapping.JALNENORValues.Count = 0 Then
                Me.SubItems(1).Text = My.Resources.Export_ValueNotMapped
            Else
                ' This joins the keys with ", ", for example X, Y, Z gives "X, Y, Z". Aggregate
                ' without a seed needs at least one key, which the Count branch ensures.
                Me.SubItems(1).Text = Mapping.JALNENORValues.Select(Function(v) v.Key).Aggregate(Function(a, b) a & ", " & b)
            End If
        End Sub
    End Class

End Namespace
