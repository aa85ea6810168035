' Runs a dialog for creating or editing a tolerance set. The caller constructs it, calls one of
' the Init overloads, shows it, and after OK reads the name, type flag, class, definition type,
' unit and row lists through the read-only properties. Choosing a definition type puts the
' matching row editor into panRows. Choosing a dimension class refills the unit list. Window
' position and size are restored in the constructor and saved on move or resize once the form has
' loaded.
Namespace Talratra.Testplan.Common
Public Class frmEditToleranceSet
    ''' <summary>
    ''' Set only by the SetInfo overload; it makes the class handler keep the set's unit and delays
    ''' DisplayRows until the dialog is visible.
    ''' </summary>
    Private mEditMode As Boolean = False
    Private mBuildIn As Boolean = False
    Private mUnit As Units.Unit

    ''' <summary>
    ''' Both row editors are created once and reused; DisplayRows only re-inits one and puts it into
    ''' the panel.
    ''' </summary>
    Private uctPrecisionSet As New uctPrecisionSet
    Private uctTableSet As New uctTableSet

    Private mPrecisionRows As List(Of CommonTolerances.PrecisionRowInfo)
    Private mTableRows As List(Of CommonTolerances.TableRowInfo)

    ''' <summary>
    ''' Stays True until Load, so moves and resizes caused by RestoreWindowSettings in the
    ''' constructor do not write the settings back.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler

    Private Const FORM_NAME As String = "Testplan.EditToleranceSet"

    Public Sub New(ByVal FormSettingsHandler As Forms.SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = My.Resources.logo

        mFormSettingsHandler = FormSettingsHandler
        ' A null handler is allowed and simply disables window persistence.
        If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)

    End Sub

    Public Sub Init()
        mPrecisionRows = New List(Of CommonTolerances.PrecisionRowInfo)
        mTableRows = New List(Of CommonTolerances.TableRowInfo)

        cmbDimensionClass.Items.AddRange(CommonTolerances.DimensionClassInfo.DimensionClasses.ToArray)
        ' Setting the index raises SelectedIndexChanged, so the class handler fills cmbUnit; the
        ' definition type handler at 39 calls DisplayRows because mEditMode is still False here,
        ' even when called from the SetInfo overload.
        cmbDimensionClass.SelectedIndex = 0
        cmbDefinitionType.Items.AddRange(CommonTolerances.DefinitionType.DefinitionTypes.ToArray)
        cmbDefinitionType.SelectedIndex = 0

        cmbType.Items.Add(My.Resources.Options_Tolerances_Global)
        cmbType.Items.Add(My.Resources.Options_Tolerances_User)
        ' Index 1 is the user entry, and cmbType is disabled, so a set created here is never
        ' marked built-in.
        cmbType.SelectedIndex = 1
        mBuildIn = False

        txtName.Enabled = True
        cmbDimensionClass.Enabled = True
        cmbDefinitionType.Enabled = True
        cmbType.Enabled = False
    End Sub

    Public Sub Init(ByVal SetInfo As CommonTolerances.SetInfo)
        Init()
        mEditMode = True

        Dim RowInfo As CommonTolerances.PrecisionRowInfo
        For Each RowInfo In SetInfo.PrecisionRows
            mPrecisionRows.Add(RowInfo.Clone)
        Next

        Dim TableRowInfo As CommonTolerances.TableRowInfo
        For Each TableRowInfo In SetInfo.TableRows
            mTableRows.Add(TableRowInfo.Clone)
        Next

        txtName.Text = SetInfo.Name
        cmbDefinitionType.SelectedItem = SetInfo.DefinitionType
        ' mUnit is still unset here, so the class handler selects the first unit, which is why the
        ' set's unit is selected explicitly afterwards.
        cmbDimensionClass.SelectedItem = SetInfo.DimensionClass
        cmbUnit.SelectedItem = SetInfo.Unit
        ' Kept so that switching the class away and back inside the dialog can reselect this unit.
        mUnit = SetInfo.Unit

        If SetInfo.BuildIn Then
            cmbType.SelectedIndex = 0
            mBuildIn = True
        End If

        ' Built-in sets lock everything except the rows; mBuildIn is also passed to the row
        ' editors.
        txtName.Enabled = Not SetInfo.BuildIn
        cmbDimensionClass.Enabled = Not SetInfo.BuildIn
        cmbDefinitionType.Enabled = Not SetInfo.BuildIn
        cmbUnit.Enabled = Not SetInfo.BuildIn

        ' Shown here, after mBuildIn is known, since the type handler skips DisplayRows in edit
        ' mode until the dialog is shown.
        DisplayRows()
    End Sub

    Public ReadOnly Property SetName As String
        Get
            Return txtName.Text
        End Get
    End Property

    Public ReadOnly Property BuildIn As Boolean
        Get
            Return mBuildIn
        End Get
    End Property

    Public ReadOnly Property DefinitionType As CommonTolerances.DefinitionType
        Get
            Return cmbDefinitionType.SelectedItem
        End Get
    End Property

    Public ReadOnly Property DimensionClass As CommonTolerances.DimensionClassInfo
        Get
            Return cmbDimensionClass.SelectedItem
        End Get
    End Property

    ''' <summary>
    ''' The same list instance is handed to the row editors, so their changes are what the caller
    ''' reads here.
    ''' </summary>
    Public ReadOnly Property TableRows As List(Of CommonTolerances.TableRowInfo)
        Get
            Return mTableRows
        End Get
    End Property

    Public ReadOnly Property Unit As Units.Unit
        Get
            Return cmbUnit.SelectedItem
        End Get
    End Property

    Public ReadOnly Property PrecisionRows As List(Of CommonTolerances.PrecisionRowInfo)
        Get
            Return mPrecisionRows
        End Get
    End Property

#Region "Form Event Handler"

    Private Sub cmbDefinitionType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDefinitionType.SelectedIndexChanged
        ' A new set rebuilds the rows at once; an edited set does so only once visible.
        If Not mEditMode OrElse Visible Then DisplayRows()
    End Sub

    Private Sub cmbDimensionClass_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDimensionClass.SelectedIndexChanged
        Dim UnitList As List(Of Units.Unit)

        ' Angle classes get angle units, every other class gets length units.
        Select Case DirectCast(cmbDimensionClass.SelectedItem, CommonTolerances.DimensionClassInfo).Type
            Case CommonTolerances.EnumDimensionClass.Angle
                UnitList = Units.Unit.GetByUnitClass(Units.EnumUnitClass.Angle)
            Case Else
                UnitList = Units.Unit.GetByUnitClass(Units.EnumUnitClass.Length)
        End Select

        cmbUnit.Items.Clear()
        cmbUnit.Items.AddRange(UnitList.ToArray)

        If mEditMode Then
            ' Example: editing a set in mm, switching to Angle selects the first angle unit, and
            ' switching back to a length class reselects mm.
            If UnitList.Contains(mUnit) Then
                cmbUnit.SelectedItem = mUnit
            Else
                cmbUnit.SelectedIndex = 0
            End If
        Else
            cmbUnit.SelectedIndex = 0
        End If

    End Sub

    Private Sub DisplayRows()
        Dim TolDefinitionType As CommonTolerances.DefinitionType

        TolDefinitionType = DirectCast(cmbDefinitionType.SelectedItem, CommonTolerances.DefinitionType)
        ' Clearing first removes the previous editor; a definition type matching neither case
        ' leaves the panel empty.
        panRows.Controls.Clear()

        Select Case TolDefinitionType.Type
            Case CommonTolerances.EnumSetDefinitionType.TableBased
                uctTableSet.Init(mTableRows, mBuildIn, mFormSettingsHandler)
                panRows.Controls.Add(uctTableSet)
                uctTableSet.Dock = DockStyle.Fill

            Case CommonTolerances.EnumSetDefinitionType.PrecisionBased
                uctPrecisionSet.Init(mPrecisionRows, mBuildIn, mFormSettingsHandler)
                panRows.Controls.Add(uctPrecisionSet)
                uctPrecisionSet.Dock = DockStyle.Fill
        End Select
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Setting DialogResult makes ShowDialog return OK, which is the caller's signal to read
        ' the properties.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmEditToleranceSet_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' From here on, moves and resizes are saved.
        IsLoading = False
    End Sub

    Private Sub frmEditToleranceSet_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
    End Sub

    Private Sub frmEditToleranceSet_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
    End Sub

#End Region


End Class
End Namespace
