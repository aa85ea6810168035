' Dialog that lets the user pick a test step type from a combo box filled with TestStepInfo
' entries; after OK, the caller reads SelectedTestStepType. Window placement is restored from the
' settings handler at construction and saved on moves and resizes once the Load event has run.
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common
Public Class frmSelectTestStepType
    ''' <summary>
    ''' Blocks settings saves until Load, so that placement applied in the constructor is not saved
    ''' back.
    ''' </summary>
    Private IsLoading As Boolean = True

    Private mFormSettingsHandler As Forms.SettingsHandler
    Const FORM_NAME As String = "Testplan.SelectTestStepType"

    Public Sub New(ByVal FormSettingsHandler As Forms.SettingsHandler)

        InitializeComponent()
        Me.Icon = My.Resources.logo

        mFormSettingsHandler = FormSettingsHandler

        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

        cmbTestStepType.Items.AddRange(TestStepInfo.GetTypeList().ToArray())
        ' Preselects the first type so that SelectedItem is set before the user acts; an empty
        ' type list makes this assignment throw.
        cmbTestStepType.SelectedIndex = 0
    End Sub

    Public ReadOnly Property SelectedTestStepType() As EnumTestStepType
        Get
            ' The cast holds because the combo box only receives TestStepInfo entries, and the
            ' constructor has already selected one.
            Return CType(cmbTestStepType.SelectedItem, TestStepInfo).TestStepType
        End Get
    End Property

    Private Sub frmSelectTestStepType_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub
    Private Sub frmSelectTestStepType_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
    Private Sub frmSelectTestStepType_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
End Namespace
