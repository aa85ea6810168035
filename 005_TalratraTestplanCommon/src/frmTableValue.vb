' Lets the user build an ordered list of export value IDs and returns it as one
' semicolon-separated string. Init loads an existing string by looking up each ID, and ValueString
' writes the list back out. To add an entry, the user picks a step type (or the common element),
' then a property. Clicking Add property stages that property in mCurrentValue, and Add value
' appends it to lvValues. Window size and position are restored in the constructor and saved on
' every move or resize after Load.
Namespace Talratra.Testplan.Common
Public Class frmTableValue
    ''' <summary>
    ''' Stays True until Load so that the size and location changes from RestoreWindowSettings in
    ''' the constructor do not save settings straight back.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler
    Private mTableSettingsHandler As Tables.SettingsHandler

    Private Const FORM_NAME As String = "Testplan.TableValue"
    ''' <summary>
    ''' The property staged by btnAddProperty. It is reset to Nothing whenever the type or property
    ''' selection changes, which disables btnAddValue.
    ''' </summary>
    Private mCurrentValue As Export.ExportValueBase

    Public Sub New(ByVal FormSettingsHandler As Forms.SettingsHandler, ByVal TableSettingsHandler As Tables.SettingsHandler)
        InitializeComponent()
        Icon = My.Resources.logo
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

        mTableSettingsHandler = TableSettingsHandler
        ' Index 0 is a plain resource string rather than an ExportTypeInfo. The selection handler
        ' recognises it by comparing its text.
        cmbTestStepType.Items.Add(My.Resources.TableValue_CommonElement)
        cmbTestStepType.Items.AddRange(Export.ExportTypeInfo.TypeList.ToArray)
        ' Setting the index raises SelectedIndexChanged, which fills cmbProperty with the common
        ' values before the form is shown.
        cmbTestStepType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Appends to whatever lvValues already holds. Each trimmed ID is matched case-insensitively
    ''' against the common list first, then the type list. IDs found in neither list are skipped
    ''' without notice.
    ''' </summary>
    Public Sub Init(ByVal ValueLine As String)
        Dim ValueIDList As New List(Of String)
        ValueIDList.AddRange(ValueLine.Split(";"c).Select(Function(v) Trim(v)))
        For Each ValueID In ValueIDList
            Dim Value = Export.ExportTypeInfo.CommonValueList.FirstOrDefault(Function(v) String.Equals(v.ID.ToString, ValueID, StringComparison.OrdinalIgnoreCase))
            If Value IsNot Nothing Then
                lvValues.Items.Add(New ValueItem(Value, True))
            Else
                Value = Export.ExportTypeInfo.TypeValueList.FirstOrDefault(Function(v) String.Equals(v.ID.ToString, ValueID, StringComparison.OrdinalIgnoreCase))
                If Value IsNot Nothing Then
                    lvValues.Items.Add(New ValueItem(Value, False))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Joins IDs in list order, so items A and B give "A;B". Init matches against ID.ToString, so
    ''' its output can be read back by Init.
    ''' </summary>
    Public ReadOnly Property ValueString() As String
        Get
            Dim builder As New Text.StringBuilder
            For Each lviValue As ValueItem In lvValues.Items
                If builder.Length > 0 Then
                    builder.Append(";")
                End If
                builder.Append(CObj(lviValue.Value.ID))
            Next
            Return builder.ToString
        End Get
    End Property

    Private Sub frmTableValue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        IsLoading = False
    End Sub

    Private Sub frmTableValue_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmTableValue_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub cmbTestStepType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTestStepType.SelectedIndexChanged
        cmbProperty.Items.Clear()
        Dim PropertyList As List(Of Export.ExportValueBase)
        If cmbTestStepType.Text = My.Resources.TableValue_CommonElement Then
            PropertyList = Export.ExportTypeInfo.CommonValueList
        Else
            Dim TypeInfo = CType(cmbTestStepType.SelectedItem, Export.ExportTypeInfo)
            If TypeInfo Is Nothing Then Exit Sub
            ' Only values whose TypeInfo is the same instance as the selected type are offered.
            PropertyList = Export.ExportTypeInfo.TypeValueList.Where(Function(v) v.TypeInfo Is TypeInfo).ToList
        End If
        cmbProperty.Items.AddRange(PropertyList.ToArray)
        cmbProperty.SelectedIndex = 0
        txtValue.Text = ""
        ' Drops the staged value, which may belong to the previously selected type.
        mCurrentValue = Nothing
        UpdateButtonStatus()
    End Sub

    Private Sub cmbProperty_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbProperty.SelectedIndexChanged
        txtValue.Text = ""
        mCurrentValue = Nothing
        UpdateButtonStatus()
    End Sub

    Private Sub btnAddProperty_Click(sender As Object, e As EventArgs) Handles btnAddProperty.Click
        Dim Value = CType(cmbProperty.SelectedItem, Export.ExportValueBase)
        If Value Is Nothing Then Exit Sub

        If cmbTestStepType.Text = My.Resources.TableValue_CommonElement Then
            txtValue.Text = Value.DisplayName
        Else
            ' Type values are shown qualified, such as TypeName.PropName, while common values show
            ' only their own name.
            txtValue.Text = Value.TypeInfo.DisplayName & "." & Value.DisplayName
        End If
        mCurrentValue = Value
        UpdateButtonStatus()
    End Sub

    Private Sub UpdateButtonStatus()
        btnAddValue.Enabled = mCurrentValue IsNot Nothing
        btnDeleteValue.Enabled = lvValues.SelectedItems.Count > 0
        btnUpValue.Enabled = lvValues.SelectedItems.Count > 0
        btnDownValue.Enabled = lvValues.SelectedItems.Count > 0
    End Sub

    ''' <summary>
    ''' There is no duplicate check, so the same value can be added more than once and its ID then
    ''' repeats in ValueString.
    ''' </summary>
    Private Sub btnAddValue_Click(sender As Object, e As EventArgs) Handles btnAddValue.Click
        If mCurrentValue Is Nothing Then Exit Sub
        ' The flag passed to ValueItem records whether the value came from the common list, the
        ' same way Init decides it.
        If Export.ExportTypeInfo.CommonValueList.Contains(mCurrentValue) Then
            lvValues.Items.Add(New ValueItem(mCurrentValue, True))
        Else
            lvValues.Items.Add(New ValueItem(mCurrentValue, False))
        End If
    End Sub

    Private Sub btnDeleteValue_Click(sender As Object, e As EventArgs) Handles btnDeleteValue.Click
        If lvValues.SelectedItems.Count = 0 Then Exit Sub
        ' Only the first selected item is removed.
        Dim ValueItem = CType(lvValues.SelectedItems(0), ValueItem)
        lvValues.Items.Remove(ValueItem)
        UpdateButtonStatus()
    End Sub

    Private Sub btnUpValue_Click(sender As Object, e As EventArgs) Handles btnUpValue.Click
        If lvValues.SelectedItems.Count = 0 Then Exit Sub
        Dim ValueItem = CType(lvValues.SelectedItems(0), ValueItem)
        ' The index is read before Remove so the item can be reinserted relative to its old place.
        ' For example, an item at 2 is removed and inserted at 1. It is reselected afterwards,
        ' because removing it drops the selection.
        Dim Index = ValueItem.Index
        If Index = 0 Then Exit Sub
        lvValues.Items.Remove(ValueItem)
        lvValues.Items.Insert(Index - 1, ValueItem)
        ValueItem.Selected = True
    End Sub

    Private Sub btnDownValue_Click(sender As Object, e As EventArgs) Handles btnDownValue.Click
        If lvValues.SelectedItems.Count = 0 Then Exit Sub
        Dim ValueItem = CType(lvValues.SelectedItems(0), ValueItem)
        Dim Index = ValueItem.Index
        ' With four items, an item at 1 is removed, leaving three, and inserted at 2. That puts it
        ' after the item that had followed it.
        If Index = lvValues.Items.Count - 1 Then Exit Sub
        lvValues.Items.Remove(ValueItem)
        lvValues.Items.Insert(Index + 1, ValueItem)
        ValueItem.Selected = True
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Setting DialogResult tells the caller to read ValueString. Cancel leaves the result
        ' unused.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps the delete and move buttons in step with whether any list item is selected.
    ''' </summary>
    Private Sub lvValues_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvValues.SelectedIndexChanged
        UpdateButtonStatus()
    End Sub
End Class
End Namespace
