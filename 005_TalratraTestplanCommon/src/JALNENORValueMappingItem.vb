' Shows one value mapping as a two-column list view row, with the source value in the first column
' and the target value or a not-mapped label in the second.
Imports System.Windows.Forms
Imports Talratra.Testplan.Common.Export.Settings.JALNENOR

Namespace Talratra.Testplan.Common

    Public Class JALNENORValueMappingItem
        Inherits ListViewItem

#Region "Private Fields"

        Private _Mapping As ValueMappingInfo

#End Region 'Private Fields

#Region "Public Constructors"

        Public Sub New(ByVal ValueMapping As ValueMappingInfo)
            _Mapping = ValueMapping

            ' Creates the second column that RefreshData writes through SubItems index 1, so it
            ' must come before that call.
            SubItems.Add("")

            RefreshData()
        End Sub

#End Region 'Public Constructors

#Region "Public Properties"

        Public ReadOnly Property Mapping As ValueMappingInfo
            Get
                Return _Mapping
            End Get
        End Property

#End Region 'Public Properties

#Region "Public Methods"

        ''' <summary>
        ''' Call again after the mapping changes, because the row text does not update by itself.
        ''' </summary>
        Public Sub RefreshData()
            If Mapping.IsTextMapping Then
                Text = Mapping.SourceValueText
            Else
                Text = Mapping.SourceValueList.DisplayName
            End If

            If Mapping.TargetValue Is Nothing Then
                SubItems.Item(1).Text = My.Resources.Export_ValueNotMapped
            Else
                SubItems.Item(1).Text = Mapping.TargetValue.ToString()
            End If
        End Sub

#End Region 'Public Methods

    End Class

End Namespace
