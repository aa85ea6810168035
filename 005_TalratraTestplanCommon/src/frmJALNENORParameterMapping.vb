Imports Talratra.Testplan.Common.Export.JALNENOR

Namespace Talratra.Testplan.Common
''' <summary>
''' Assigns JALNENOR values to one export parameter. Each value moves between the choices in cmbJALNENORValue
''' and the assigned values in lbJALNENORValues.
''' </summary>
Public Class frmJALNENORParameterMapping
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler
    Private Const FORM_NAME As String = "Testplan.JALNENORParameterMapping"

    Private mMapping As ParameterMappingInfo

    Public Sub New(ByVal FormSettingsHandler As Forms.SettingsHandler)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Icon = My.Resources.logo
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

    End Sub

    ''' <summary>
    ''' Does not filter out values already in Mapping.JALNENORValues. If AvailableValues contains them,
    ''' they can be assigned a second time. Items are appended, so a second Init adds them again.
    ''' </summary>
    Public Sub Init(Mapping As ParameterMappingInfo, AvailableValues As List(Of Common.JALNENOR.ValueInfo))
        mMapping = Mapping
        cmbJALNENORValue.Items.AddRange(AvailableValues.ToArray)
        If cmbJALNENORValue.Items.Count > 0 Then
            cmbJALNENORValue.SelectedIndex = 0
        End If

        txtExportValue.Text = Mapping.Parameter.DisplayName
        ' Mapping is not changed here; edits stay in the list box until Save.
        lbJALNENORValues.Items.AddRange(Mapping.JALNENORValues.ToArray)

    End Sub

    ''' <summary>
    ''' Replaces Mapping.JALNENORValues completely with the list box contents, in list order. Nothing is
    ''' written unless this is called.
    ''' </summary>
    Public Sub Save(Mapping As ParameterMappingInfo)
        Mapping.JALNENORValues.Clear()
        For Each v As Common.JALNENOR.ValueInfo In lbJALNENORValues.Items
            Mapping.JALNENORValues.Add(v)
        Next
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
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' Guards against a click while no value is selected; the button states are refreshed and
        ' nothing changes.
        Dim JALNENORValue = CType(cmbJALNENORValue.SelectedItem, Common.JALNENOR.ValueInfo)
        If JALNENORValue Is Nothing Then
            UpdateButtonStatus()
            Return
        End If
        lbJALNENORValues.Items.Add(JALNENORValue)
        ' Moving rather than copying keeps each value in only one of the two controls.
        cmbJALNENORValue.Items.Remove(JALNENORValue)
        ' Removing the selected item clears the selection, so the first remaining value is
        ' selected. With none left, Add disables.
        If cmbJALNENORValue.Items.Count > 0 Then
            cmbJALNENORValue.SelectedIndex = 0
        End If
        UpdateButtonStatus()
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim JALNENORValue = CType(lbJALNENORValues.SelectedItem, Common.JALNENOR.ValueInfo)
        If JALNENORValue Is Nothing Then
            UpdateButtonStatus()
            Return
        End If
        lbJALNENORValues.Items.Remove(JALNENORValue)
        ' The value is appended at the end of the choices, not at its earlier position, and
        ' selected so it can be added back at once.
        cmbJALNENORValue.Items.Add(JALNENORValue)
        cmbJALNENORValue.SelectedItem = JALNENORValue
        UpdateButtonStatus()
    End Sub
End Class
End Namespace
