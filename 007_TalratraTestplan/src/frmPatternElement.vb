' Edits one pattern element in a dialog. Init fills the controls from a list of target values and,
' optionally, from an existing element. Save copies the controls back into an element. Save needs
' Init to have run first, because it treats index 0 of the target list as the placeholder that
' Init inserts. Window position and size are restored when the form is built and saved again on
' each later move or resize.
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.TestStep
Imports Talratra.Testplan.Common.Forms

Public Class frmPatternElement

    ''' <summary>
    ''' Stays True until Load fires, so the moves and resizes caused by RestoreWindowSettings in the
    ''' constructor are not saved back.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Common.Forms.SettingsHandler
    Const FORM_NAME As String = "Inventor.PatternElement"

    Public Sub New()
        InitializeComponent()
        Me.Icon = My.Resources.logo

        mFormSettingsHandler = DirectCast(SettingsHandler _
            .GetHandler.GetCustomSettingsHandlerByName("FormSettingsHandler"), Common.Forms.SettingsHandler)

        ' Without a registered handler, window settings are neither restored nor saved.
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If


        cmbDimensionClass.Items.Add(DimensionClassInfo.GetDimensionClassByType(EnumDimensionClass.Length))
        cmbDimensionClass.Items.Add(DimensionClassInfo.GetDimensionClassByType(EnumDimensionClass.BrokenEdges))
        cmbDimensionClass.Items.Add(DimensionClassInfo.GetDimensionClassByType(EnumDimensionClass.Angle))

        ' Preselects Length, so Save always finds a DimensionClassInfo to cast.
        cmbDimensionClass.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Index 0 always holds the "undefined" placeholder and the real values start at index 1; an
    ''' empty list leaves only the placeholder.
    ''' </summary>
    Public Sub Init(TestStepValues As List(Of TestStepValueInfo))
        cmbTargetValue.Items.Clear()
        cmbTargetValue.Items.Add(My.Resources.frmPatternElement_TargetValue_Undefined)
        cmbTargetValue.Items.AddRange(TestStepValues.ToArray)

        cmbTargetValue.SelectedIndex = 0
    End Sub

    Public Sub Init(Element As PatternElementInfo, TestStepValues As List(Of TestStepValueInfo))
        Init(TestStepValues)

        txtName.Text = Element.Name
        Me.chkExport.Checked = Element.Exported
        Me.chkQuantity.Checked = Element.Quantity
        Me.chkTolerance.Checked = Element.Tolerance
        ' Selection works by equality with the items the constructor added.
        cmbDimensionClass.SelectedItem = DimensionClassInfo.GetDimensionClassByType(Element.DimensionClass)

        ' A Nothing target keeps the placeholder that Init(TestStepValues) selected.
        If Element.TargetValue IsNot Nothing Then
            cmbTargetValue.SelectedItem = Element.TargetValue
        End If
    End Sub

    Public Sub Save(Element As PatternElementInfo)
        Element.Name = txtName.Text
        Element.Exported = Me.chkExport.Checked
        Element.Quantity = Me.chkQuantity.Checked
        Element.Tolerance = chkTolerance.Checked
        Element.DimensionClass = DirectCast(cmbDimensionClass.SelectedItem, DimensionClassInfo).Type

        ' The placeholder maps to Nothing, so its localized text is never stored as a target
        ' value.
        If cmbTargetValue.SelectedIndex = 0 Then
            Element.TargetValue = Nothing
        Else
            Element.TargetValue = cmbTargetValue.SelectedItem
        End If
    End Sub

    ''' <summary>
    ''' Neither button calls Save; the caller reads DialogResult to decide.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmPatternElement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    Private Sub frmPatternElement_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmPatternElement_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
End Class
