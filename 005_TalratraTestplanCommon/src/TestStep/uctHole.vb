Imports Talratra.Standards

Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' Edits a TestStepHole: its kinds, its measures, and the thread (tapped holes) or the fastener
    ''' (clearance holes) chosen from the standards.
    ''' </summary>
    Public Class uctHole
        Inherits TestStepControl

        ''' <summary>
        ''' Each combo maps a step enum to its Info item. The items are looked up in ShowStep and
        ''' read back in SaveData.
        ''' </summary>
        Private cmbDrillType, cmbHoleType, cmbTermination, cmbDrillPoint, cmbFullDepth As ComboBox
        ''' <summary>
        ''' These boxes are read-only and show only a name or size. The picked objects are kept in
        ''' the two fields below.
        ''' </summary>
        Private txtThread, txtFastener As TextBox
        ''' <summary>
        ''' The current thread, which is Nothing until one is shown or picked.
        ''' </summary>
        Private mThread As Thread
        Private mFastenerData As FastenerData
        ''' <summary>
        ''' The working copies are created with the dimension type that matches the type list each
        ''' AddValue row offers.
        ''' </summary>
        Private mDrillPointAngle As New NominalValue(EnumDimensionType.Angle)
        Private mCenterHoleDepth As New NominalValue(EnumDimensionType.Length)
        Private mCenterHoleDiameter As New NominalValue(EnumDimensionType.Diameter)
        Private mThreadDepth As New NominalValue(EnumDimensionType.Length)
        Private mCountersunkHeadDiameter As New NominalValue(EnumDimensionType.Diameter)
        Private mCountersunkHeadDepth As New NominalValue(EnumDimensionType.Length)
        Private mCountersunkHeadAngle As New NominalValue(EnumDimensionType.Angle)

        Public Sub New(FormSettingsHandler As Forms.SettingsHandler)
            MyBase.New(FormSettingsHandler)
            cmbHoleType = AddCombo(My.Resources.TestStepValue_Hole_HoleType, HoleTypeInfo.GetList())
            cmbDrillType = AddCombo(My.Resources.TestStepValue_Hole_DrillType, DrillTypeInfo.GetList())
            cmbTermination = AddCombo(My.Resources.TestStepValue_Hole_TerminationType, HoleTerminationTypeInfo.GetList())
            cmbDrillPoint = AddCombo(My.Resources.TestStepValue_Hole_DrillPointType, DrillPointTypeInfo.GetList())
            txtThread = New TextBox With {.ReadOnly = True}
            ' The thread row pairs the read-only box with a "..." button that opens SelectThread.
            AddRow(My.Resources.TestStepValue_Hole_Thread, txtThread, PickButton(AddressOf SelectThread))
            cmbFullDepth = AddCombo(My.Resources.TestStepValue_Hole_ThreadFullDepth, ThreadFullDepthTypeInfo.GetList())
            txtFastener = New TextBox With {.ReadOnly = True}
            AddRow("Fastener", txtFastener, PickButton(AddressOf SelectFastener))
            AddValue(My.Resources.TestStepValue_Hole_DrillPointAngle, mDrillPointAngle, DimensionTypeInfo.GetAngleTypes(), False)
            AddValue(My.Resources.TestStepValue_Hole_CenterHoleDepth, mCenterHoleDepth, DimensionTypeInfo.GetLengthTypes(), False)
            AddValue(My.Resources.TestStepValue_Hole_CenterHoleDiameter, mCenterHoleDiameter, DimensionTypeInfo.GetDiameterTypes(), False)
            AddValue(My.Resources.TestStepValue_Hole_ThreadDepth, mThreadDepth, DimensionTypeInfo.GetLengthTypes(), False)
            AddValue(My.Resources.TestStepValue_Hole_CountersunkHeadDiameter, mCountersunkHeadDiameter, DimensionTypeInfo.GetDiameterTypes(), False)
            AddValue(My.Resources.TestStepValue_Hole_CountersunkHeadDepth, mCountersunkHeadDepth, DimensionTypeInfo.GetLengthTypes(), False)
            AddValue(My.Resources.TestStepValue_Hole_CountersunkHeadAngle, mCountersunkHeadAngle, DimensionTypeInfo.GetAngleTypes(), False)
        End Sub

        ''' <summary>
        ''' This builds the small "..." button for the thread row and the fastener row.
        ''' </summary>
        Private Function PickButton(Click As Action) As Button
            Dim button As New Button With {.Text = "...", .Width = 28}
            ' The lambda is needed because an Action delegate cannot be attached directly as a
            ' Click EventHandler.
            AddHandler button.Click, Sub() Click()
            Return button
        End Function

        Private Sub SelectThread()
            Using form As New frmThread(FormSettingsHandler)
                ' When no hole type is chosen yet, TappedHole is assumed. The enum is handed to
                ' frmThread as its Integer value.
                Dim holeType = If(cmbHoleType.SelectedItem Is Nothing, EnumHoleType.TappedHole, CType(cmbHoleType.SelectedItem, HoleTypeInfo).HoleType)
                ' The thread held now is passed in together with the hole type.
                form.Init(CInt(holeType), mThread)
                ' Cancel, or OK with no thread selected, keeps the previous thread.
                If form.ShowDialog(Me) = DialogResult.OK AndAlso form.SelectedThread IsNot Nothing Then
                    mThread = form.SelectedThread
                    txtThread.Text = mThread.Name
                    ' Changed is set here directly, because no handler watches txtThread.
                    Changed = True
                End If
            End Using
        End Sub

        Private Sub SelectFastener()
            Using form As New frmFastener(FormSettingsHandler)
                ' The form is initialised only when a fastener is already held, so the first pick
                ' starts from the form's own defaults.
                If mFastenerData IsNot Nothing Then form.Init(mFastenerData)
                If form.ShowDialog(Me) = DialogResult.OK Then
                    ' A new FastenerData pairs the fastener with the fit type, replacing the
                    ' previous object rather than changing it.
                    mFastenerData = New FastenerData(form.SelectedFastener, form.SelectedFitType)
                    ' Only the fastener's Size is shown.
                    txtFastener.Text = mFastenerData.Fastener.Size
                    Changed = True
                End If
            End Using
        End Sub

        Protected Overrides Sub ShowStep(TestStep As TestStepBase)
            Dim hole = CType(TestStep, TestStepHole)
            ' Each combo is set to the Info item returned for the step's enum value.
            cmbHoleType.SelectedItem = HoleTypeInfo.GetByType(hole.HoleType)
            cmbDrillType.SelectedItem = DrillTypeInfo.GetByType(hole.DrillType)
            cmbTermination.SelectedItem = HoleTerminationTypeInfo.GetByType(hole.TerminationType)
            cmbDrillPoint.SelectedItem = DrillPointTypeInfo.GetByType(hole.DrillPointType)
            cmbFullDepth.SelectedItem = ThreadFullDepthTypeInfo.GetByClass(hole.ThreadFullDepth)
            ' The step's Thread and FastenerData objects are held by reference, not copied.
            ' SaveData assigns them back.
            mThread = hole.Thread
            ' When there is no thread, the box is cleared.
            txtThread.Text = If(mThread Is Nothing, "", mThread.Name)
            mFastenerData = hole.FastenerData
            txtFastener.Text = If(mFastenerData Is Nothing, "", mFastenerData.Fastener.Size)
            ' All seven measures are copied into the working copies before ShowValues refreshes
            ' the rows.
            hole.DrillPointAngle.CopyTo(mDrillPointAngle)
            hole.CenterHoleDepth.CopyTo(mCenterHoleDepth)
            hole.CenterHoleDiameter.CopyTo(mCenterHoleDiameter)
            hole.ThreadDepth.CopyTo(mThreadDepth)
            hole.CountersunkHeadDiameter.CopyTo(mCountersunkHeadDiameter)
            hole.CountersunkHeadDepth.CopyTo(mCountersunkHeadDepth)
            hole.CountersunkHeadAngle.CopyTo(mCountersunkHeadAngle)
            ShowValues()
        End Sub

        Public Overrides Sub SaveData(CurrentTestStep As TestStepBase)
            Dim hole = CType(CurrentTestStep, TestStepHole)
            ' A combo with no selection leaves the matching enum on the hole unchanged.
            If cmbHoleType.SelectedItem IsNot Nothing Then hole.HoleType = CType(cmbHoleType.SelectedItem, HoleTypeInfo).HoleType
            ' The drill type is read from the HoleType property of the DrillTypeInfo item.
            If cmbDrillType.SelectedItem IsNot Nothing Then hole.DrillType = CType(cmbDrillType.SelectedItem, DrillTypeInfo).HoleType
            If cmbTermination.SelectedItem IsNot Nothing Then hole.TerminationType = CType(cmbTermination.SelectedItem, HoleTerminationTypeInfo).TerminationType
            If cmbDrillPoint.SelectedItem IsNot Nothing Then hole.DrillPointType = CType(cmbDrillPoint.SelectedItem, DrillPointTypeInfo).DrillPointType
            If cmbFullDepth.SelectedItem IsNot Nothing Then hole.ThreadFullDepth = CType(cmbFullDepth.SelectedItem, ThreadFullDepthTypeInfo).FullDepthType
            ' These are assigned without a check, so a hole that had no thread or fastener keeps
            ' Nothing.
            hole.Thread = mThread
            hole.FastenerData = mFastenerData
            ' The measures are copied into the hole's existing NominalValue objects, in the same
            ' order as in ShowStep.
            mDrillPointAngle.CopyTo(hole.DrillPointAngle)
            mCenterHoleDepth.CopyTo(hole.CenterHoleDepth)
            mCenterHoleDiameter.CopyTo(hole.CenterHoleDiameter)
            mThreadDepth.CopyTo(hole.ThreadDepth)
            mCountersunkHeadDiameter.CopyTo(hole.CountersunkHeadDiameter)
            mCountersunkHeadDepth.CopyTo(hole.CountersunkHeadDepth)
            mCountersunkHeadAngle.CopyTo(hole.CountersunkHeadAngle)
        End Sub
    End Class
End Namespace
