' Edits the value mappings that belong to one JALNENOR value. Init records whether the mappings
' are text-based and loads one row per mapping. Add and Edit open a frmValueMapping dialog for a
' single mapping. Delete either removes the row or only clears its target, depending on the text
' flag. Save writes the rows back into a MappingInfo, and only for text sources. Window settings
' are restored and saved through the same IsLoading guard used by the other dialogs.
Imports Talratra.Testplan.Common.Export.JALNENOR
Imports Talratra.Testplan.Common.JALNENOR

Namespace Talratra.Testplan.Common
Public Class frmJALNENORValueMapping

    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler
    Private Const FORM_NAME As String = "Testplan.JALNENORValueMapping"

    ''' <summary>
    ''' Decides whether Add is enabled and whether Delete removes a row or only clears its target
    ''' value.
    ''' </summary>
    Private IsTextMapping As Boolean
    Private mJALNENORValue As ValueInfo


    Public Sub New(ByVal FormSettingsHandler As Forms.SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = My.Resources.logo
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)

    End Sub

    Public Sub Init(TextMapping As Boolean, JALNENORValue As ValueInfo, ValueMappings As List(Of ValueMappingInfo))

        IsTextMapping = TextMapping
        mJALNENORValue = JALNENORValue

        ' Clearing first lets Init be called again without duplicating rows.
        lvMappings.Items.Clear()
        ValueMappings.ForEach(Sub(v) lvMappings.Items.Add(New ValueMappingItem(v)))

        UpdateButtonStatus()

    End Sub

    ''' <summary>
    ''' This field's mappings are rebuilt from the rows only for text sources; otherwise this method
    ''' leaves Mapping unchanged.
    ''' </summary>
    Public Sub Save(Mapping As MappingInfo)

        If Mapping.Value.IsTextSource Then

            ' Matches by reference (Is), so only mappings tied to the exact ValueInfo given to
            ' Init are dropped. Mappings for other values stay in place. For example, with 3
            ' stored mappings for this value, one row deleted and 2 added, the method ends up
            ' adding 4 rows back.
            Mapping.ValueMappings.RemoveAll(Function(v) v.JALNENORValue Is mJALNENORValue)
            For Each Elem As ValueMappingItem In lvMappings.Items
                Mapping.ValueMappings.Add(Elem.Mapping)
            Next

        End If

    End Sub

#Region "Events"

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub frmJALNENORValueMapping_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    Private Sub frmJALNENORValueMapping_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If IsLoading Then Exit Sub
        If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
    End Sub

    Private Sub frmJALNENORValueMapping_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If IsLoading Then Exit Sub
        If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click

        ' Relies on UpdateButtonStatus enabling Edit only while a row is selected. If several rows
        ' are selected, the first one is edited.
        Dim _Mapping = CType(lvMappings.SelectedItems(0), ValueMappingItem)
        ' The predefined values come from the row's own JALNENORValue, not the one passed to Init.
        Dim _PredefinedValues = _Mapping.Mapping.JALNENORValue.PredefinedValues
        Dim _MappingForm As New frmValueMapping(mFormSettingsHandler)

        _MappingForm.Init(_Mapping.Mapping, _PredefinedValues)
        If _MappingForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            _MappingForm.Save(_Mapping.Mapping)
            _Mapping.RefreshData()
        End If
        ' ShowDialog does not dispose the form, so it is disposed explicitly.
        _MappingForm.Dispose()

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        Dim _Mapping = CType(lvMappings.SelectedItems(0), ValueMappingItem)

        If IsTextMapping Then
            lvMappings.Items.Remove(_Mapping)
        Else
            ' Non-text mappings keep their row; only the target is cleared, so the source value
            ' stays listed.
            _Mapping.Mapping.TargetValue = Nothing
            _Mapping.RefreshData()
        End If

    End Sub

    Private Sub lvMappings_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvMappings.SelectedIndexChanged
        UpdateButtonStatus()
    End Sub

    Private Sub UpdateButtonStatus()
        btnAdd.Enabled = IsTextMapping
        btnDelete.Enabled = (lvMappings.SelectedItems.Count > 0)
        ' Edit is enabled under the same condition as Delete: at least one selected row.
        btnEdit.Enabled = (btnDelete.Enabled)
    End Sub
#End Region

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim _PredefinedValues = mJALNENORValue.PredefinedValues
        Dim _Mapping As New ValueMappingInfo
        _Mapping.IsTextMapping = True
        ' The new mapping is tied to the value passed to Init. It joins the list only if the
        ' dialog returns OK; otherwise it is discarded.
        _Mapping.JALNENORValue = mJALNENORValue

        Dim _MappingForm As New frmValueMapping(mFormSettingsHandler)
        _MappingForm.Init(_Mapping, _PredefinedValues)
        If _MappingForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            _MappingForm.Save(_Mapping)
            lvMappings.Items.Add(New ValueMappingItem(_Mapping))
        End If
        _MappingForm.Dispose()
    End Sub
End Class
End Namespace
