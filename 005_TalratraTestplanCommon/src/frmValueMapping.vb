' Dialog for one value mapping: it shows the source value and lets the user pick a target
' JALNENORPredefinedValue or leave it unmapped. Callers construct it, call Init, show it, and on
' OK call Save on the same ValueMappingInfo. For text mappings the source box is editable and Save
' copies its text back. For list mappings the box is read-only and shows the list entry's
' DisplayName. Window settings are restored on construction and saved on moves and resizes after
' Load.
Imports Talratra.Testplan.Common.JALNENOR
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common
Public Class frmValueMapping
    ''' <summary>
    ''' Remains True until Load, so moves and resizes from restoring settings or from layout during
    ''' construction do not overwrite the stored settings.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As SettingsHandler

    Private Const FORM_NAME As String = "Testplan.ValueMapping"

    Public Sub New(FormSettingsHandler As SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.Icon = My.Resources.logo

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.mFormSettingsHandler = FormSettingsHandler

        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Public Sub Init(Mapping As ValueMappingInfo, AvailableValues As List(Of JALNENOR.JALNENORPredefinedValue))
        Me.cmbColumn.Items.Add(My.Resources.Export_ValueNotMapped)
        Me.cmbColumn.Items.AddRange(AvailableValues.ToArray)

        If Mapping.IsTextMapping Then
            Me.txtExportValue.Text = Mapping.SourceValueText
        Else
            Me.txtExportValue.Text = Mapping.SourceValueList.DisplayName
        End If
        ' Only text mappings may edit the source, and this matches Save, which copies the text
        ' back only when IsTextMapping is set.
        Me.txtExportValue.ReadOnly = Not Mapping.IsTextMapping

        ' A target that is Nothing or not among AvailableValues selects index 0, the not-mapped
        ' entry, rather than leaving nothing selected.
        If Mapping.TargetValue IsNot Nothing AndAlso AvailableValues.Contains(Mapping.TargetValue) Then
            Me.cmbColumn.SelectedItem = Mapping.TargetValue
        Else
            Me.cmbColumn.SelectedIndex = 0
        End If
    End Sub

    Public Sub Save(Mapping As ValueMappingInfo)
        If Mapping.IsTextMapping Then
            Mapping.SourceValueText = Me.txtExportValue.Text
        End If

        ' Index 0 is the not-mapped text from Init and becomes Nothing. Any other index is one of
        ' AvailableValues, so the cast holds.
        If (Me.cmbColumn.SelectedIndex = 0) Then
            Mapping.TargetValue = Nothing
        Else
            Mapping.TargetValue = DirectCast(Me.cmbColumn.SelectedItem, JALNENORPredefinedValue)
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
