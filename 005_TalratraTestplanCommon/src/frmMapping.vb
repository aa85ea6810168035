' Dialog for choosing which available column a single export value maps to, or for leaving it
' unmapped. A caller constructs it with an optional settings handler, calls Init with the mapping
' and the column list, shows it, and on OK calls Save on the same MappingInfo. Init and Save both
' rely on combo index 0 being the not-mapped entry. Window position and size are restored at
' construction and saved after Load on each move or resize.
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Common.Export

Namespace Talratra.Testplan.Common
Public Class frmMapping
    ''' <summary>
    ''' Stays True until Load fires, so moves and resizes caused by restoring settings during
    ''' construction are not written back as new settings.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler

    Private Const FORM_NAME As String = "Testplan.Mapping"

    Public Sub New(FormSettingsHandler As Forms.SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.Icon = My.Resources.logo

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.mFormSettingsHandler = FormSettingsHandler

        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Public Sub Init(Mapping As MappingInfo, AvailableColumns As List(Of ColumnInfo))
        Me.cmbColumn.Items.Add(My.Resources.Export_ValueNotMapped)
        Me.cmbColumn.Items.AddRange(AvailableColumns.ToArray())
        Me.txtExportValue.Text = Mapping.Value.DisplayName

        ' A mapped column that is Nothing or absent from the list falls back to index 0, the
        ' not-mapped entry, so the dialog never opens with no selection.
        If Mapping.Column IsNot Nothing AndAlso AvailableColumns.Contains(Mapping.Column) Then
            Me.cmbColumn.SelectedItem = Mapping.Column
        Else
            Me.cmbColumn.SelectedIndex = 0
        End If
    End Sub

    Public Sub Save(Mapping As MappingInfo)
        ' Index 0 is the not-mapped text added first in Init, so it becomes Nothing. Every other
        ' index holds a ColumnInfo from AvailableColumns, which makes the DirectCast valid.
        If (Me.cmbColumn.SelectedIndex = 0) Then
            Mapping.Column = Nothing
        Else
            Mapping.Column = DirectCast(Me.cmbColumn.SelectedItem, ColumnInfo)
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmMapping_Load(sender As Object, e As EventArgs) Handles Me.Load
        IsLoading = False
    End Sub

    Private Sub frmMapping_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmMapping_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
End Class
End Namespace
