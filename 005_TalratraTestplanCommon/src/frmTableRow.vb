' Edits one table row definition: its header flag, its values text and its column alignment. The
' caller builds the form, calls Init to copy a row into the controls and shows it, then calls Save
' on OK to write the controls back. Nothing reaches the row until Save, so Cancel leaves it
' unchanged. Size and position go through the settings handler, and IsLoading stops the
' constructor's restore from being saved back.
Imports Talratra.Testplan.Common

Namespace Talratra.Testplan.Common
Public Class frmTableRow

    Private IsLoading As Boolean
    Private mFormSettingsHandler As Forms.SettingsHandler
    Private Const FORM_NAME As String = "Testplan.TableRow"

    Public Sub New(FormSettingsHandler As Forms.SettingsHandler)
        IsLoading = True


        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        Icon = My.Resources.logo
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

        ' The items are the shared ColumnAlignmentInfo objects, so Init can select an item by
        ' reference through GetByType. Index 0 is Center, which stays selected when Init is not
        ' called.
        cmbAlignment.Items.AddRange(ColumnAlignmentInfo.GetList.ToArray)
        cmbAlignment.SelectedIndex = 0

    End Sub

    Public Sub Init(Row As Tables.RowDefinitionInfo)
        chkHeader.Checked = Row.Header
        txtValue.Text = Row.Values
        cmbAlignment.SelectedItem = ColumnAlignmentInfo.GetByType(Row.Alignment)

    End Sub

    Public Sub Save(Row As Tables.RowDefinitionInfo)
        Row.Header = chkHeader.Checked
        Row.Values = txtValue.Text
        ' SelectedItem holds a ColumnAlignmentInfo, so the cast unwraps it to its enum value.
        Row.Alignment = CType(cmbAlignment.SelectedItem, ColumnAlignmentInfo).AlignmentType
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmTableRow_Load(sender As Object, e As EventArgs) Handles Me.Load
        IsLoading = False
    End Sub

    Private Sub frmTableRow_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If IsLoading = False Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    Private Sub frmTableRow_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If IsLoading = False Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub
End Class
End Namespace
