Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' Edits the surface symbol data of a TestStepSurface, with a preview of the symbol.
    ''' </summary>
    Public Class uctSurface
        Inherits TestStepControl

        Private cmbType As ComboBox
        Private cmbDirection As ComboBox
        Private txtRoughness1, txtRoughness2, txtProcessNote, txtAllowance As TextBox
        ''' <summary>
        ''' The preview is placed in a row with no caption, below the text fields.
        ''' </summary>
        Private mPreview As New uctSurfacePreview

        Public Sub New()
            ' No settings handler is passed to the base control.
            MyBase.New(Nothing)
            cmbType = AddCombo("Surface type", SurfaceTypeInfo.GetSurfaceTypeList())
            cmbDirection = AddCombo("Direction", SurfaceDirectionInfo.GetDirectionList())
            txtRoughness1 = AddText("Roughness value 1")
            txtRoughness2 = AddText("Roughness value 2")
            txtProcessNote = AddText("Process note")
            txtAllowance = AddText("Machining allowance")
            AddRow("", mPreview)
            ' Any change in these six controls redraws the preview. For the combos, TextChanged
            ' fires when the shown item changes.
            For Each c As Control In {cmbType, cmbDirection, txtRoughness1, txtRoughness2, txtProcessNote, txtAllowance}
                AddHandler c.TextChanged, Sub() ShowPreview()
            Next
        End Sub

        Private Sub ShowPreview()
            ' The selected combo items are passed as plain objects, and either may be Nothing.
            mPreview.InitValues(txtRoughness1.Text, txtRoughness2.Text, cmbType.SelectedItem, cmbDirection.SelectedItem, txtAllowance.Text, txtProcessNote.Text)
        End Sub

        Protected Overrides Sub ShowStep(TestStep As TestStepBase)
            Dim surface = CType(TestStep, TestStepSurface)
            ' Setting the fields below fires ShowPreview several times along the way.
            cmbType.SelectedItem = SurfaceTypeInfo.GetBySurfaceType(surface.SurfaceType)
            cmbDirection.SelectedItem = SurfaceDirectionInfo.GetByDirectionType(surface.Direction)
            txtRoughness1.Text = surface.RoughnessValue1
            txtRoughness2.Text = surface.RoughnessValue2
            txtProcessNote.Text = surface.ProcessNote
            txtAllowance.Text = surface.MachineAllowance
            ' This final call also redraws the preview when none of the fields changed text, for
            ' example when the values match the last step shown.
            ShowPreview()
        End Sub

        Public Overrides Sub SaveData(CurrentTestStep As TestStepBase)
            Dim surface = CType(CurrentTestStep, TestStepSurface)
            ' A combo with no selection leaves the step's enum unchanged.
            If cmbType.SelectedItem IsNot Nothing Then surface.SurfaceType = CType(cmbType.SelectedItem, SurfaceTypeInfo).SurfaceType
            If cmbDirection.SelectedItem IsNot Nothing Then surface.Direction = CType(cmbDirection.SelectedItem, SurfaceDirectionInfo).DirectionType
            ' The texts are stored as typed, without parsing.
            surface.RoughnessValue1 = txtRoughness1.Text
            surface.RoughnessValue2 = txtRoughness2.Text
            surface.ProcessNote = txtProcessNote.Text
            surface.MachineAllowance = txtAllowance.Text
        End Sub
    End Class
End Namespace
