' Edits which JALNENOR values one export mapping feeds, in a dialog. Init fills a combo box with
' the values still free and a list box with the values already chosen, and keeps a snapshot of the
' mapping's value mappings. Add and Delete move values between the two boxes and change
' ValueMappings on the mapping at once. Cancel puts the snapshot back, while the chosen values
' reach JALNENORValues only when the caller calls Save. Window position and size are restored when
' the form is built and stored on every later move or resize.
Imports Talratra.Testplan.Common.JALNENOR
Imports Talratra.Testplan.Common.Export
Imports Talratra.Testplan.Common.Export.JALNENOR

Namespace Talratra.Testplan.Common
Public Class frmJALNENORMapping

    ''' <summary>
    ''' Stays True until the Load event, so that moving and resizing the window while settings are
    ''' restored in the constructor do not write them straight back.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler
    ''' <summary>
    ''' Key under which this window's position and size are restored and saved.
    ''' </summary>
    Private Const FORM_NAME As String = "Testplan.JALNENORMapping"

    Private mMapping As Export.JALNENOR.MappingInfo
    ''' <summary>
    ''' A new list holding the entries ValueMappings had when Init ran; btnCancel_Click uses it to
    ''' undo the edits made here and in the nested value mapping dialog.
    ''' </summary>
    Private mValueMappings As List(Of ValueMappingInfo)

    Public Sub New(FormSettingsHandler As Forms.SettingsHandler)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = My.Resources.logo

        mFormSettingsHandler = FormSettingsHandler
        ' The handler may be Nothing; then window settings are neither restored nor saved.
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    ''' <summary>
    ''' AvailableValues fills the combo box as given, and Mapping.JALNENORValues fills the list box as
    ''' given. Value mappings are later edited directly on this Mapping; Cancel puts back the list
    ''' as it was here.
    ''' </summary>
    Public Sub Init(ByVal Mapping As Export.JALNENOR.MappingInfo, ByVal AvailableValues As List(Of ValueInfo))
        mMapping = Mapping
        ' The snapshot must be taken before any Add or Delete, because those change
        ' Mapping.ValueMappings directly.
        mValueMappings = Mapping.ValueMappings.ToList
        cmbJALNENORValue.Items.AddRange(AvailableValues.ToArray())
        ' Selecting the first entry lets UpdateButtonStatus enable Add as soon as the dialog
        ' opens.
        If cmbJALNENORValue.Items.Count > 0 Then cmbJALNENORValue.SelectedIndex = 0
        txtExportValue.Text = Mapping.Value.DisplayName

        lbJALNENORValues.Items.AddRange(Mapping.JALNENORValues.ToArray())
        UpdateButtonStatus()
    End Sub

    ''' <summary>
    ''' Replaces JALNENORValues with the list box contents, in list order. Nothing else writes them,
    ''' so the caller calls this after OK; ValueMappings needs no saving, since it was edited in
    ''' place.
    ''' </summary>
    Public Sub Save(ByVal Mapping As Export.JALNENOR.MappingInfo)
        Mapping.JALNENORValues.Clear()

        For Each jalnenorValue As JALNENOR.ValueInfo In lbJALNENORValues.Items
            Mapping.JALNENORValues.Add(jalnenorValue)
        Next
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Only ValueMappings has to be restored, because JALNENORValues has not been touched
        ' unless Save was called.
        mMapping.ValueMappings.Clear()
        mMapping.ValueMappings.AddRange(mValueMappings)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmMapping_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' From here on, each move or resize is stored under FORM_NAME.
        IsLoading = False
    End Sub

    Private Sub frmMapping_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmMapping_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub cmbJALNENORValue_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbJALNENORValue.SelectedIndexChanged
        UpdateButtonStatus()
    End Sub

    Private Sub lbJALNENORValues_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbJALNENORValues.SelectedIndexChanged
        UpdateButtonStatus()
    End Sub

    Private Sub UpdateButtonStatus()
        btnAdd.Enabled = cmbJALNENORValue.SelectedItem IsNot Nothing
        btnDelete.Enabled = lbJALNENORValues.SelectedItem IsNot Nothing

        Dim selectedValue As ValueInfo = lbJALNENORValues.SelectedItem
        ' Value mapping makes sense only when the selected target has predefined values and the
        ' source either has predefined values or is a text source.
        btnValueMapping.Enabled = selectedValue IsNot Nothing AndAlso
            selectedValue.HasPredefindedValues AndAlso
            (mMapping.Value.HasPredefinedValues OrElse mMapping.Value.IsTextSource)
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim jalnenorValue As ValueInfo = cmbJALNENORValue.SelectedItem

        Dim possibleTypes As New List(Of Type)
        ' Builds the target types the source value can feed. For example, a Text property source
        ' allows only String and JALNENORPredefinedValue, so a target whose type is Integer? is
        ' refused below.
        Select Case mMapping.Value.ValueType
            Case EnumExportValueType.TestStep
                Dim exportValue As ExportValueTestStep = mMapping.Value
                Dim exportValueType As Type = exportValue.ValueProperty.PropertyType
                If exportValue.ChildProperty IsNot Nothing Then exportValueType = exportValue.ChildProperty.PropertyType
                ' The deepest property that is set decides the type: NextChildProperty over
                ' ChildProperty over ValueProperty.
                If exportValue.NextChildProperty IsNot Nothing Then exportValueType = exportValue.NextChildProperty.PropertyType

                If exportValueType Is GetType(String) Then possibleTypes.AddRange({GetType(String), GetType(JALNENORPredefinedValue)})
                If exportValueType.IsEnum Then possibleTypes.AddRange({GetType(String), GetType(Integer?), GetType(Double?), GetType(JALNENORPredefinedValue)})
                If exportValueType Is GetType(Integer) Then possibleTypes.AddRange({GetType(String), GetType(Integer?), GetType(Double?)})
                If exportValueType Is GetType(Double) Then possibleTypes.AddRange({GetType(String), GetType(Integer?), GetType(Double?)})
                If exportValueType Is GetType(Double?) Then possibleTypes.AddRange({GetType(String), GetType(Integer?), GetType(Double?)})
            Case EnumExportValueType.Property
                Dim exportValue As ExportValueProperty = CType(mMapping.Value, ExportValueProperty)
                Select Case exportValue.PropertyDefinition.PropertyType
                    Case Properties.EnumPropertyType.Check : possibleTypes.AddRange({GetType(String), GetType(Integer?), GetType(Double?)})
                    Case Properties.EnumPropertyType.Float : possibleTypes.AddRange({GetType(String), GetType(Integer?), GetType(Double?)})
                    Case Properties.EnumPropertyType.Integer : possibleTypes.AddRange({GetType(String), GetType(Integer?), GetType(Double?)})
                    Case Properties.EnumPropertyType.List : possibleTypes.AddRange({GetType(String), GetType(Integer?), GetType(Double?), GetType(JALNENORPredefinedValue)})
                    Case Properties.EnumPropertyType.Text : possibleTypes.AddRange({GetType(String), GetType(JALNENORPredefinedValue)})
                End Select
            Case EnumExportValueType.Calculation
                Dim exportValue As ExportValueCalculation = CType(mMapping.Value, ExportValueCalculation)
                Select Case exportValue.Calculation.ResultType
                    Case Calculations.EnumResultType.Float : possibleTypes.AddRange({GetType(String), GetType(Integer?), GetType(Double?)})
                    Case Calculations.EnumResultType.Integer : possibleTypes.AddRange({GetType(String), GetType(Integer?), GetType(Double?)})
                    Case Calculations.EnumResultType.Text : possibleTypes.AddRange({GetType(String), GetType(JALNENORPredefinedValue)})
                End Select
        End Select

        ' A source type that matches no case above leaves possibleTypes empty, so every target is
        ' refused.
        If Not possibleTypes.Contains(jalnenorValue.Property.PropertyType) Then
            MessageBox.Show(My.Resources.Msg_IncompatibleTypes, My.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' Moving the value out of the combo box keeps each value in exactly one of the two boxes,
        ' so it cannot be added twice.
        lbJALNENORValues.Items.Add(jalnenorValue)
        cmbJALNENORValue.Items.Remove(jalnenorValue)

        ' When both sides have predefined values, one ValueMappingInfo is added per source value,
        ' linked to this target. The nested dialog later fills in the target side of each entry.
        If jalnenorValue.HasPredefindedValues AndAlso mMapping.Value.HasPredefinedValues Then
            Dim sourceValues As List(Of IEnumTypeInfo)
            ' A property source takes its list values; any other source is read as a test step,
            ' and its enum type supplies the values.
            If mMapping.Value.ValueType = EnumExportValueType.Property Then
                sourceValues = CType(mMapping.Value, ExportValueProperty).PropertyDefinition.ListValues.Cast(Of IEnumTypeInfo).ToList
            Else
                Dim exportValue As ExportValueTestStep = mMapping.Value
                Dim exportValueType As Type
                ' The deepest property set decides the type, as in the type check above.
                If exportValue.ChildProperty IsNot Nothing Then
                    exportValueType = exportValue.ChildProperty.PropertyType
                Else
                    exportValueType = exportValue.ValueProperty.PropertyType
                End If
                If exportValue.NextChildProperty IsNot Nothing Then exportValueType = exportValue.NextChildProperty.PropertyType

                ' The source values are the members of the enum type that was found.
                sourceValues = EnumTypeInfoHelper.GetValuesByType(exportValueType)
            End If

            For Each sourceValue As IEnumTypeInfo In sourceValues
                mMapping.ValueMappings.Add(
                    New ValueMappingInfo With {.JALNENORValue = jalnenorValue, .SourceValueList = sourceValue, .IsTextMapping = False})
            Next
        End If

        ' The added value has left the combo box, so the first remaining entry is selected; if
        ' none remain, Add becomes disabled.
        If cmbJALNENORValue.Items.Count > 0 Then cmbJALNENORValue.SelectedIndex = 0
        UpdateButtonStatus()
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim jalnenorValue As ValueInfo = lbJALNENORValues.SelectedItem
        lbJALNENORValues.Items.Remove(jalnenorValue)
        cmbJALNENORValue.Items.Add(jalnenorValue)

        ' Removes every value mapping for this target, matched by reference, so adding it again
        ' starts with a fresh set.
        mMapping.ValueMappings.RemoveAll(Function(v) v.JALNENORValue Is jalnenorValue)

        ' Selects the returned value, so Add can put it back in one click.
        cmbJALNENORValue.SelectedItem = jalnenorValue
        UpdateButtonStatus()
    End Sub

    Private Sub btnValueMapping_Click(sender As Object, e As EventArgs) Handles btnValueMapping.Click
        Dim jalnenorValue As ValueInfo = CType(lbJALNENORValues.SelectedItem, ValueInfo)
        ' Gathers only the mappings whose target is the selected value, matched by reference.
        Dim valueMappingList As List(Of ValueMappingInfo) = (From m In mMapping.ValueMappings Where m.JALNENORValue Is jalnenorValue).ToList
        Dim frmValueMapping As New frmJALNENORValueMapping(mFormSettingsHandler)

        frmValueMapping.Init(mMapping.Value.IsTextSource, jalnenorValue, valueMappingList)

        If frmValueMapping.ShowDialog() = DialogResult.OK Then
            ' The nested dialog writes back only on OK. Cancel in this dialog still restores the
            ' snapshot over those changes.
            frmValueMapping.Save(mMapping)
        End If
    End Sub
End Class
End Namespace
