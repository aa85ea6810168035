' Dialog for editing one test step. The constructor wires the embedded uctTestStep control's save,
' cancel and reset events to handlers here, and DisplayData must be called next to choose the
' type-specific editor, load the step and size the window. Saving closes with DialogResult.OK and
' records whether the step was inserted; cancelling closes with Cancel. Window position and size
' are restored from the settings handler at construction and saved on each later move or resize
' once the form has loaded.
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common
Public Class frmEditTestStep
    Private _activeTestStepControl As TestStep.ITestStepControl
    Private _formSettings As TestStep.EditTestStepSettings
    Private _initalTestStep As TestStepBase
    Private _inserted As Boolean = False

    Private _sizeDelta As Integer = 0

    ''' <summary>
    ''' Stays True until the Load event, so moves and resizes caused by InitializeComponent and
    ''' RestoreWindowSettings are not written back as settings.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler
    Const FORM_NAME As String = "Testplan.EditTestStep"

    Public Sub New(ByVal formSettings As EditTestStepSettings, ByVal FormSettingsHandler As Forms.SettingsHandler)
        InitializeComponent()
        Me.Icon=My.Resources.logo 

        _formSettings = formSettings
        mFormSettingsHandler = FormSettingsHandler

        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

        Me.uctTestStep.Init(_formSettings, mFormSettingsHandler)
        AddHandler uctTestStep.TestStepSaved, AddressOf TestStepSaved
        AddHandler uctTestStep.ActionCanceled, AddressOf ActionCanceled
        AddHandler uctTestStep.TestStepReset, AddressOf TestStepReset

        If (Not _formSettings.DisplayAutoNumberMessage) Then
            ' Row 1 holds the auto-number controls; collapsing it adds the row's former height to
            ' _sizeDelta.
            _sizeDelta += Me.HideRow(1)
        End If

        chkAutoNumber.Checked = _formSettings.MultiSelectAutoNumberActive
    End Sub

    ''' <summary>
    ''' Creates a new type-specific editor on each call and passes the settings handler to the
    ''' dimension, geometric tolerance and hole editors. It also keeps initalTestStep so that a
    ''' later reset can restore it.
    ''' </summary>
    Public Sub DisplayData(ByVal currentTestStep As TestStepBase, ByVal initalTestStep As TestStepBase, ByVal isNewTestStep As Boolean, ByVal numberValidator As INumberValidator)
        Select Case currentTestStep.TestStepType
            Case EnumTestStepType.Dimension
                _activeTestStepControl = New TestStep.uctDimension2(mFormSettingsHandler)
            Case EnumTestStepType.Surface
                _activeTestStepControl = New uctSurface()
            Case EnumTestStepType.GeometricTolerance
                _activeTestStepControl = New uctGeometricTolerance(mFormSettingsHandler)
            Case EnumTestStepType.Chamfer
                _activeTestStepControl = New TestStep.uctChamfer()
            Case EnumTestStepType.Hole
                _activeTestStepControl = New TestStep.uctHole(mFormSettingsHandler)
        End Select

        _initalTestStep = initalTestStep
        Me.uctTestStep.DisplayData(currentTestStep, isNewTestStep, numberValidator)
        Me.uctTestStep.panControls.Controls.Add(_activeTestStepControl)

        If _formSettings.DisplayAutoNumberMessage Then
            ' Height is the content's scroll minimum plus fixed extra space, with 38 more when the
            ' auto-number row is shown: a minimum height of 400 gives 522 here and 484 otherwise.
            Me.Height = uctTestStep.panMain.AutoScrollMinSize.Height + 30 + 54 + 38
        Else
            Me.Height = uctTestStep.panMain.AutoScrollMinSize.Height + 30 + 54
        End If
        ' A width of 0 leaves the width free, while the user cannot shrink the form below the
        ' computed height.
        MinimumSize = New Size(0, Me.Height)
    End Sub

    Public ReadOnly Property Inserted As Boolean
        Get
            Return _inserted
        End Get
    End Property

    Public ReadOnly Property MultiSelectAutoNumber As Boolean
        Get
            Return chkAutoNumber.Checked
        End Get
    End Property

    Private Sub ActionCanceled()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the inserted flag before closing, so the caller can read Inserted after the dialog
    ''' returns OK.
    ''' </summary>
    Private Sub TestStepSaved(ByVal CurrentTestStep As TestStepBase, ByVal Inserted As Boolean)
        _inserted = Inserted
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub TestStepReset()
        ' Relies on DisplayData having stored the initial step; before that call, the reset passes
        ' Nothing.
        Me.uctTestStep.ResetData(_initalTestStep)
    End Sub

    ''' <summary>
    ''' Collapses a table row to zero height, hides the control in each of its cells and returns the
    ''' row's previous height.
    ''' </summary>
    Private Function HideRow(ByVal RowIndex As Integer) As Integer
        Dim MyRowStyle = tlpMain.RowStyles(RowIndex)
        Dim OldHeight As Integer = MyRowStyle.Height
        MyRowStyle.Height = 0

        For i = 0 To tlpMain.ColumnCount - 1
            HideControl(i, RowIndex)
        Next

        Return OldHeight
    End Function

    Private Sub HideControl(ByVal ColumnIndex As Integer, ByVal RowIndex As Integer)
        Dim MyControl = tlpMain.GetControlFromPosition(ColumnIndex, RowIndex)
        If Not MyControl Is Nothing Then
            MyControl.Visible = False
        End If
    End Sub

    Private Sub frmEditTestStep_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub
    Private Sub frmEditTestStep_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
    Private Sub frmEditTestStep_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
End Class
End Namespace
