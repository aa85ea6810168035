' Shows one value mapping as a two-column list row: the source value, as free text or a list
' entry's display name, then the mapped target or a not-mapped message.
Imports Talratra.Testplan.Common.JALNENOR

Namespace Talratra.Testplan.Common
Public Class ValueMappingInfo
    Property JALNENORValue As ValueInfo
    Property SourceValueList As IEnumTypeInfo
    Property SourceValueText As String
    ''' <summary>
    ''' Chooses which source property RefreshData shows in the first column.
    ''' </summary>
    Property IsTextMapping As Boolean

    Property TargetValue As JALNENORPredefinedValue

End Class


Public Class ValueMappingItem
    Inherits ListViewItem

    Public Sub New(ValueMapping As ValueMappingInfo)
        _Mapping = ValueMapping
        ' Creates the second column, so SubItems(1) exists before RefreshData writes it.
        Me.SubItems.Add("")
        RefreshData()
    End Sub

    Private _Mapping As ValueMappingInfo
    Public ReadOnly Property Mapping As ValueMappingInfo
        Get
            Return _Mapping
        End Get
    End Property

    ''' <summary>
    ''' Rereads the mapping; call it again after the mapping's properties change.
    ''' </summary>
    Public Sub RefreshData()
        If Mapping.IsTextMapping Then
            Me.Text = Mapping.SourceValueText
        Else
            Me.Text = Mapping.SourceValueList.DisplayName
        End If

        If Mapping.TargetValue Is Nothing Then
            SubItems(1).Text = My.Resources.Resources.Export_ValueNotMapped
            Return
        End If
        SubItems(1).Text = Mapping.TargetValue.ToString()
    End Sub

End Class
End Namespace
