' A dialog in which the user picks a table definition and, optionally, a common tolerance class.
' The constructor restores the saved window placement. Init must then be called before showing to
' fill both combo boxes and preselect entries. After the dialog closes with OK, callers read the
' choices through the three read-only properties. Once loaded, the form keeps its designer height
' on resize and saves its placement on every move or size change.
Namespace Talratra.Testplan.Common.Tables
Public Class frmTableOptions

#Region "Form settings"
    ''' <summary>
    ''' This is the designer height, captured before restored settings are applied. The Resize
    ''' handler forces the form back to it, so only the width can be changed.
    ''' </summary>
    Dim mHeight As Integer
#End Region

#Region "Variables - Settings Handlers"
    Private mTolerancesSettingsHandler As CommonTolerances.SettingsHandler
#End Region

#Region "Variables - Form"
    ''' <summary>
    ''' Stays True until Load fires. Until then, restoring window settings in the constructor
    ''' neither saves them straight back nor gets clamped by the height lock.
    ''' </summary>
    Dim IsLoading As Boolean = True
    Dim mFormSettingsHandler As Forms.SettingsHandler

    Const FORM_NAME As String = "Testplan.TableOptions"
#End Region

#Region "Initialization"
    Sub New(FormSettingsHandler As Forms.SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        mHeight = Size.Height

        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Public Sub Init(ApplicationSettingsHandler As ISettingsHandler, AddCommonTolerances As Boolean, SelectedToleranceClass As String, SelectedTableDefinition As String, TableDefinitions As List(Of TableDefinitionInfo))
        'Handler holen
        mTolerancesSettingsHandler = CType(ApplicationSettingsHandler.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler"), CommonTolerances.SettingsHandler)

        'Mögliche Tabellen in Auswahlliste eintragen
        cmbTableDefinition.Items.AddRange(TableDefinitions.ToArray)

        ' Table IDs match ignoring case. If no ID matches, the first entry is chosen, which needs
        ' at least one definition in the list.
        Dim SelectedDefinition As TableDefinitionInfo = TableDefinitions.Where(Function(d) String.Equals(SelectedTableDefinition, d.TableID, StringComparison.OrdinalIgnoreCase)).FirstOrDefault
        If SelectedDefinition IsNot Nothing Then
            cmbTableDefinition.SelectedItem = SelectedDefinition
        Else
            cmbTableDefinition.SelectedIndex = 0
        End If

        ' Classes are listed even when tolerances are off, so checking the box later has something
        ' to select.
        cmbCommonTolerances.Items.AddRange(mTolerancesSettingsHandler.CommonToleranceClasses.ToArray)

        chkAddTolerances.Checked = AddCommonTolerances
        If chkAddTolerances.Checked Then
            ' Unlike table IDs, class names are compared case-sensitively. An unknown name falls
            ' back to the first class.
            Dim SelectedClass As CommonTolerances.ClassInfo = mTolerancesSettingsHandler.CommonToleranceClasses.Where(Function(c) c.Name = SelectedToleranceClass).FirstOrDefault
            If SelectedClass Is Nothing Then
                cmbCommonTolerances.SelectedIndex = 0
            Else
                cmbCommonTolerances.SelectedItem = SelectedClass
            End If
        End If
    End Sub

#End Region

#Region "Properties"
    Public ReadOnly Property SelectedTableDefinition As TableDefinitionInfo
        Get
            Return CType(cmbTableDefinition.SelectedItem, TableDefinitionInfo)
        End Get
    End Property

    Public ReadOnly Property SelectedToleranceClass As CommonTolerances.ClassInfo
        Get
            Return CType(cmbCommonTolerances.SelectedItem, CommonTolerances.ClassInfo)
        End Get
    End Property

    Public ReadOnly Property AddCommonTolerances As Boolean
        Get
            Return chkAddTolerances.Checked
        End Get
    End Property
#End Region

#Region "Form events"
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub chkAddTolerances_CheckedChanged(sender As Object, e As EventArgs) Handles chkAddTolerances.CheckedChanged
        If chkAddTolerances.Checked Then
            cmbCommonTolerances.Enabled = True
            ' Re-checking selects the first class if none is chosen. As long as a class exists,
            ' SelectedToleranceClass is then not Nothing while the box is checked.
            If cmbCommonTolerances.SelectedItem Is Nothing Then
                cmbCommonTolerances.SelectedIndex = 0
            End If
        Else
            cmbCommonTolerances.Enabled = False
            ' Clearing the selection makes SelectedToleranceClass return Nothing whenever
            ' tolerances are not added.
            cmbCommonTolerances.SelectedItem = Nothing
        End If
    End Sub

    Private Sub frmExportOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' From this point on, resizes are height-locked and each move or size change is persisted.
        IsLoading = False
    End Sub

    Private Sub frmExportOptions_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        If Not IsLoading Then
            ' The current width is kept and only the height is reset to the captured value.
            Size = New Drawing.Size(Size.Width, mHeight)
        End If
    End Sub
#End Region

#Region "Form events - storing settings"
    Private Sub frmTableOptions_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' The settings handler is optional. A form built with Nothing simply does not persist its
        ' placement.
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmTableOptions_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
#End Region

End Class
End Namespace
