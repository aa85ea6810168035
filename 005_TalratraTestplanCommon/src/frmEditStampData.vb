' Dialog that edits one stamp's number, name, value, dimension class, multi-value count and angle,
' and checks the number against numbers already in use. A caller constructs it with the used
' numbers and an optional settings handler, calls Init to fill the fields and hide unwanted rows,
' shows it, then reads the results through the read-only properties. OK accepts an unchanged or
' unused number, and otherwise either offers insertion or reports an error and restores the
' original number. Window position and size are restored on construction and saved on later moves
' and resizes.
Imports Talratra.Testplan.Common.Forms
Imports My.Resources
Imports System.Windows.Forms

Namespace Talratra.Testplan.Common
Public Class frmEditStampData
    Private mUsedNumbers As List(Of Integer)
    Private mNumber As Integer
    Private mDisplayAngle As Boolean
    Private mDisplayInsertMessage As Boolean
    ''' <summary>
    ''' Set only when the user agrees to insert at a taken number; callers read it through Insert.
    ''' </summary>
    Private mInsert As Boolean = False

    ''' <summary>
    ''' Stays True until Load, so neither the restore in the constructor nor the resize in Init
    ''' triggers a save.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As SettingsHandler

    Private Const FORM_NAME As String = "Testplan.EditStampData"

    Public Sub New(ByVal UsedNumbers As List(Of Integer),
                   ByVal FormSettingsHandler As SettingsHandler)

        mUsedNumbers = UsedNumbers
        ' This call is required by the designer.
        InitializeComponent()
        AddHandler uctMultiValue.CheckChanged, AddressOf MultiValue_CheckChanged

        mFormSettingsHandler = FormSettingsHandler
        If Not mFormSettingsHandler Is Nothing Then mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
    End Sub

    Public Sub Init(ByVal Number As Integer, ByVal MultiValue As Integer, ByVal Angle As Integer, ByVal OverwriteAngle As Boolean, ByVal Name As String, ByVal Value As String, ByVal DimensionClass As CommonTolerances.DimensionClassInfo, ByVal ActivateAutoNumber As Boolean, ByVal DisplayAngle As Boolean, ByVal DisplayName As Boolean, ByVal DisplayValue As Boolean, ByVal DisplayCheckMessage As Boolean, ByVal DisplayDimensionClass As Boolean, ByVal DisplayMultiValue As Boolean)
        ' Leaves the insert prompt off, so a taken number always produces the error message in
        ' btnOK_Click.
        Init(Number, MultiValue, Angle, OverwriteAngle, Name, Value, DimensionClass, ActivateAutoNumber, DisplayAngle, DisplayName, DisplayValue, DisplayCheckMessage, DisplayDimensionClass, DisplayMultiValue, False)
    End Sub

    Public Sub Init(ByVal Number As Integer, ByVal MultiValue As Integer, ByVal Angle As Integer, ByVal OverwriteAngle As Boolean, ByVal Name As String, ByVal Value As String, ByVal DimensionClass As CommonTolerances.DimensionClassInfo, ByVal ActivateAutoNumber As Boolean, ByVal DisplayAngle As Boolean, ByVal DisplayName As Boolean, ByVal DisplayValue As Boolean, ByVal DisplayCheckMessage As Boolean, ByVal DisplayDimensionClass As Boolean, ByVal DisplayMultiValue As Boolean, ByVal DisplayInsertMessage As Boolean)
        ' The original number is kept so OK can accept it unchanged and so a rejected entry can be
        ' reset to it.
        mNumber = Number
        mDisplayAngle = DisplayAngle
        mDisplayInsertMessage = DisplayInsertMessage

        cmbDimensionClass.Items.AddRange(CommonTolerances.DimensionClassInfo.DimensionClasses.ToArray())
        ' Undefined is selected first as a default, and the passed class is applied afterwards.
        cmbDimensionClass.SelectedItem = CommonTolerances.DimensionClassInfo.GetDimensionClassByType(CommonTolerances.EnumDimensionClass.Undefined)

        numNumber.Value = Number
        txtName.Text = Name
        txtValue.Text = Value
        cmbDimensionClass.SelectedItem = DimensionClass
        ' A count above 1 turns multi-value on, while 1, 0 or negatives switch it off and store 1.
        ' Value is assigned after Checked so it prevails over anything the check-change handler
        ' sets.
        If MultiValue > 1 Then
            uctMultiValue.Checked = True
            uctMultiValue.Value = MultiValue
        Else
            uctMultiValue.Checked = False
            uctMultiValue.Value = 1
        End If

        uctAngle.Enabled = True
        uctAngle.Checked = OverwriteAngle
        uctAngle.Value = Angle

        Dim HeightCorrection As Integer
        ' Rows 2 to 7 go with the multi-value, angle, name, value, dimension class and check
        ' message flags in that order. Each hidden row's former height is added up, e.g. hiding
        ' rows of 30 and 25 shrinks the form by 55.
        If DisplayMultiValue = False Then HeightCorrection += HideRow(2)
        If DisplayAngle = False Then HeightCorrection += HideRow(3)
        If DisplayName = False Then HeightCorrection += HideRow(4)
        If DisplayValue = False Then HeightCorrection += HideRow(5)
        If DisplayDimensionClass = False Then HeightCorrection += HideRow(6)
        If DisplayCheckMessage = False Then HeightCorrection += HideRow(7)
        Me.Size = New Size(Me.Width, Me.Size.Height - HeightCorrection)

        chkAutoNumber.Checked = ActivateAutoNumber

    End Sub

    ''' <summary>
    ''' Collapses a row of tlpMain to zero height and hides every control in it. It returns the
    ''' height the row had before, so Init can shrink the form by that amount.
    ''' </summary>
    Private Function HideRow(ByVal RowIndex As Integer) As Integer

        Dim RowStyle = Me.tlpMain.RowStyles(RowIndex)
        Dim rowStartHeight As Integer = CInt(RowStyle.Height)
        RowStyle.Height = 0

        For columnIndex As Integer = 0 To Me.tlpMain.ColumnCount - 1
            Me.HideControl(columnIndex, RowIndex)
        Next ' columnIndex

        Return rowStartHeight

    End Function


    Private Sub HideControl(ByVal ColumnIndex As Integer, ByVal RowIndex As Integer)
        ' get the control at the given column and row
        Dim ctl As Control = Me.tlpMain.GetControlFromPosition(ColumnIndex, RowIndex)

        ' if any control was present, set it to invisible
        If Not ctl Is Nothing Then ctl.Visible = False

    End Sub


    Public ReadOnly Property Number() As Integer
        Get
            Return CInt(numNumber.Value)
        End Get
    End Property


    Public ReadOnly Property DimensionName() As String
        Get
            Return txtName.Text
        End Get
    End Property


    Public ReadOnly Property Value() As String
        Get
            Return txtValue.Text
        End Get
    End Property


    Public ReadOnly Property DimensionClass() As CommonTolerances.DimensionClassInfo
        Get
            Return CType(cmbDimensionClass.SelectedItem, CommonTolerances.DimensionClassInfo)
        End Get
    End Property


    Public ReadOnly Property MultiSelectAutoNumber() As Boolean
        Get
            Return chkAutoNumber.Checked
        End Get
    End Property


    Public ReadOnly Property AngleOverwrite() As Boolean
        Get
            Return uctAngle.Checked
        End Get
    End Property


    Public ReadOnly Property Angle() As Integer
        Get
            Dim tmpAngle = -1
            ' When the angle row was hidden, the result stays -1.
            If mDisplayAngle = True Then tmpAngle = uctAngle.Value
            ' Odd positive angles are raised to the next even number, e.g. 45 becomes 46. -1
            ' passes through because -1 Mod 2 is -1 in VB.
            If tmpAngle Mod 2 = 1 Then
                tmpAngle += 1
            End If

            Return tmpAngle
        End Get
    End Property

    Public ReadOnly Property MultiValue() As Integer
        Get
            Return uctMultiValue.Value
        End Get
    End Property

    Public ReadOnly Property Insert() As Boolean
        Get
            Return mInsert
        End Get
    End Property

    Private Function IsValidNumber() As Boolean
        Return mUsedNumbers.Contains(CInt(numNumber.Value)) = False
    End Function

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' An unchanged number is always accepted, even if it appears in the used list.
        If mNumber = numNumber.Value Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
            Exit Sub
        End If

        If IsValidNumber() = True Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
            Exit Sub
        End If

        ' With the insert prompt enabled, Yes accepts the taken number and sets Insert, while No
        ' resets the field to the original number and keeps the dialog open. Without the prompt,
        ' an error naming the number is shown and the field is reset in the same way.
        If mDisplayInsertMessage = True Then
            If MessageBox.Show(Msg_InsertNumber,
                               Msg_TitleQuestion,
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                mInsert = True
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Else
                numNumber.Value = mNumber
            End If
        Else
            MessageBox.Show(Msg_InvalidNumber.Replace("{NUMBER}", CStr(numNumber.Value)),
                            Msg_TitleError,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            numNumber.Value = mNumber
        End If
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checking enforces at least 2 entries and unchecking returns to 1. In each branch the value
    ''' and minimum are set in the order that never leaves the value below the minimum.
    ''' </summary>
    Private Sub MultiValue_CheckChanged()
        If uctMultiValue.Checked = True Then
            uctMultiValue.Value = 2
            uctMultiValue.Minimum = 2
        Else
            uctMultiValue.Minimum = 1
            uctMultiValue.Value = 1
        End If
    End Sub

    Private Sub frmEditStampData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    ''' <summary>
    ''' After Load, location changes are saved at once under FORM_NAME when a settings handler was
    ''' given.
    ''' </summary>
    Private Sub frmEditStampData_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading Then
            If Not mFormSettingsHandler Is Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    ''' <summary>
    ''' Size changes after Load are saved the same way, so the stored bounds follow both moves and
    ''' resizes.
    ''' </summary>
    Private Sub frmEditStampData_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading Then
            If Not mFormSettingsHandler Is Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

End Class
End Namespace
