Imports System.IO
Imports System.Runtime.InteropServices
Imports Inventor
Imports Talratra.Testplan
Imports Talratra.Testplan.Common.TestStep

''' <summary>
''' The stamping jobs of the Inventor add-in (007), started as the host stand-in starts them: the add-in
''' activated on a drawing of the stand-in, each command run through its button definition behind the
''' licence check, its dialogs answered by a timer, its result read from the drawing and its project.
''' </summary>
Public Class InventorStampTests

    Private Const Prefix As String = "TALRATRA:InventorTestplanAutomation:"

    ''' <summary>
    ''' A drawing of two views: the side view (upper right) holds an angle and a thread note, the front
    ''' view (left) a toleranced length, a bore with an ISO fit, a reference dimension, a surface symbol,
    ''' a chamfer note and a two-row feature control frame; a note and a weld symbol lie outside the views. It is released.
    ''' </summary>
    Private Const Drawing As String =
        "<DrawingDocument><PropertySet Name=""Inventor User Defined Properties"" InternalName=""{D5CDD505-2E9C-101B-9397-08002B2CF9AE}""><Property Name=""Status"" Value=""Released"" /></PropertySet>" &
        "<Layer Name=""Testplan"" /><TextStyle Name=""Note Text (ISO)"" FontSize=""0.35"" />" &
        "<SketchedSymbolDefinition Name=""Weld""><DrawingSketch><TextBox Position=""0 0"" FormattedText=""&lt;Prompt&gt;a&lt;/Prompt&gt;"" /></DrawingSketch></SketchedSymbolDefinition>" &
        "<Sheet Name=""Sheet:1"" Width=""42"" Height=""29.7"">" &
        "<DrawingView Name=""Front"" Position=""12 18"" Width=""12"" Height=""8""><DrawingCurve Start=""6 14"" End=""18 14"" /><DrawingCurve Start=""18 14"" End=""18 22"" />" &
        "<DrawingCurve Start=""18 22"" End=""6 22"" /><DrawingCurve Start=""6 22"" End=""6 14"" /><DrawingCurve Start=""6 21"" End=""7 22"" /></DrawingView>" &
        "<DrawingView Name=""Side"" Position=""32 22"" Width=""8"" Height=""6""><DrawingCurve Start=""28 19"" End=""36 19"" /><DrawingCurve Start=""28 19"" End=""32 23"" /><DrawingCurve Start=""36 19"" End=""36 25"" /></DrawingView>" &
        "<LinearGeneralDimension Name=""Length"" View=""Front"" CurveOne=""3"" CurveTwo=""1"" Position=""12 23.5"" Text=""120"" ModelValue=""12"" Precision=""0"" TolerancePrecision=""1"" ToleranceType=""2"" Upper=""0.01"" Lower=""-0.01"" DimensionType=""1"" />" &
        "<DiameterGeneralDimension Name=""Bore"" View=""Front"" CurveOne=""1"" Position=""20 18"" Text=""Ø20"" ModelValue=""2"" Precision=""0"" TolerancePrecision=""3"" ToleranceType=""10"" HoleTolerance=""H7"" Upper=""0.0021"" Lower=""0"" />" &
        "<LinearGeneralDimension Name=""Reference"" View=""Front"" CurveOne=""0"" CurveTwo=""2"" Position=""16 15"" Text=""(80)"" ModelValue=""8"" Precision=""0"" ToleranceType=""13"" DimensionType=""2"" />" &
        "<SurfaceTextureSymbol Name=""Surface"" View=""Front"" Position=""12 13"" SurfaceTextureType=""2"" SamplingLength=""Ra 1,6""><LeaderNode Position=""12 13"" /><LeaderNode Position=""12 14"" Curve=""0"" /></SurfaceTextureSymbol>" &
        "<ChamferNote Name=""Chamfer"" View=""Front"" CurveOne=""4"" Position=""4 21"" Text=""1 x 45°"" FormattedChamferNote=""&lt;DistanceValue Precision='0'&gt;1&lt;/DistanceValue&gt; x &lt;AngleValue Precision='0'&gt;45°&lt;/AngleValue&gt;"" ModelValue=""0.1"" Precision=""0"">" &
        "<LeaderNode Position=""4 21"" /><LeaderNode Position=""6.5 21.5"" Curve=""4"" /></ChamferNote>" &
        "<FeatureControlFrame Name=""Frame"" View=""Front"" Position=""10 17"" Notes=""""><LeaderNode Position=""9 17"" /><LeaderNode Position=""6 17"" Curve=""3"" />" &
        "<FeatureControlFrameRow GeometricCharacteristic=""8"" Tolerance=""0.05"" DatumOne=""A"" /><FeatureControlFrameRow GeometricCharacteristic=""10"" Tolerance=""0.1"" DatumOne=""A"" /></FeatureControlFrame>" &
        "<AngularGeneralDimension Name=""Angle"" View=""Side"" CurveOne=""0"" CurveTwo=""1"" Position=""31 26"" Text=""45°"" ModelValue=""0.785398163397448"" Precision=""0"" TolerancePrecision=""1"" ToleranceType=""2"" Upper=""0.00872664625997165"" Lower=""-0.00872664625997165"" />" &
        "<HoleThreadNote Name=""Thread"" View=""Side"" CurveOne=""2"" Position=""38 21"" Text=""M8 - 6H"" FormattedHoleThreadNote=""&lt;ThreadDesignation&gt;M8&lt;/ThreadDesignation&gt; - &lt;ThreadClass&gt;6H&lt;/ThreadClass&gt;"" ModelValue=""0.8"" Precision=""0"" />" &
        "<GeneralNote Name=""Note"" Position=""6 4"" Text=""All edges deburred"" />" &
        "<SketchedSymbol Name=""Weld1"" Definition=""Weld"" Position=""30 5"" Prompts=""a5"" />" &
        "</Sheet></DrawingDocument>"

    Private mApplication As Inventor.Application
    Private mAddIn As ApplicationAddInServer
    Private mDocument As DrawingDocument
    Private mMessages As New List(Of String)
    Private mClicks As New Queue(Of Point2d)
    Private mControls As New Dictionary(Of String, ControlDefinition)

    ''' <summary>
    ''' Opens the drawing, creates the add-in by its ProgId, activates it on the drawing environment and
    ''' collects the definitions of its ribbon by internal name.
    ''' </summary>
    Private Sub Start(Optional ByVal DrawingXml As String = Drawing)
        Dim lFile As String = Path.Combine(Path.GetTempPath(), "InventorStampTests.idw.xml")
        System.IO.File.WriteAllText(lFile, DrawingXml)
        mApplication = New Inventor.Application()
        mDocument = CType(mApplication.Open(lFile), DrawingDocument)
        Dim lType As Type = GetType(AddInApplication).Assembly.GetTypes().Single(
            Function(t) t.GetCustomAttributes(GetType(ProgIdAttribute), False).Cast(Of ProgIdAttribute)().Any(
                Function(p) p.Value = "Talratra.Testplan.Inventor.StandardAddInServer"))
        mAddIn = CType(Activator.CreateInstance(lType), ApplicationAddInServer)
        Answering(Sub() mAddIn.Activate(New ApplicationAddInSite(mApplication), True))
        mApplication.UserInterfaceManager.UserInterfaceEvents.RaiseEnvironmentChange("DLxDrawingEnvironment",
                                                                                      EnvironmentStateEnum.kActivateEnvironmentState)
        For Each lDefinition As ControlDefinition In mApplication.CommandManager.ControlDefinitions
            mControls(lDefinition.InternalName.Replace(Prefix, "")) = lDefinition
        Next
        mMessages.Clear()
    End Sub

    ''' <summary>
    ''' Saves the drawing with the stand-in's drawing file, ends the add-in and starts it again on the
    ''' drawing loaded back (its file changed first, where a change is given).
    ''' </summary>
    Private Sub Reopen(Optional ByVal Change As Func(Of String, String) = Nothing)
        Dim lFile As String = Path.Combine(Path.GetTempPath(), "InventorStampTests.Saved.idw.xml")
        DrawingFile.Save(mDocument, lFile)
        mAddIn.Deactivate()
        Dim lXml As String = System.IO.File.ReadAllText(lFile)
        Start(If(Change Is Nothing, lXml, Change(lXml)))
    End Sub

    ''' <summary>
    ''' Runs the command behind the licence check: the button definition is executed as the host does it.
    ''' </summary>
    Private Sub Execute(ByVal Command As String, ParamArray Answers As Action(Of Form)())
        Answering(Sub() CType(mControls(Command), ButtonDefinition).Execute(), Answers)
    End Sub

    ''' <summary>
    ''' Runs the action while a timer answers each modal dialog that opens: a message box is noted and
    ''' confirmed (Yes or OK), any other dialog gets the next answer. While a command waits for a click on
    ''' the sheet, the next queued point is clicked.
    ''' </summary>
    Private Sub Answering(ByVal Action As Action, ParamArray Answers As Action(Of Form)())
        Dim lAnswers As New Queue(Of Action(Of Form))(Answers)
        Dim lAnswered As New HashSet(Of Form)
        Dim lUnexpected As New List(Of String)
        Using lTimer As New Timer With {.Interval = 50}
            AddHandler lTimer.Tick,
                Sub()
                    Dim lForm As Form = System.Windows.Forms.Application.OpenForms.Cast(Of Form)().LastOrDefault(
                        Function(f) f.Visible AndAlso f.Modal AndAlso Not lAnswered.Contains(f))
                    If lForm IsNot Nothing Then
                        lAnswered.Add(lForm)
                        If lForm.GetType().DeclaringType Is GetType(MessageBox) Then
                            mMessages.Add(lForm.Text)
                            lForm.BeginInvoke(Sub() Click(lForm, "Yes", "OK"))
                        Else
                            If lAnswers.Count = 0 Then lUnexpected.Add(lForm.Text)
                            Dim lAnswer As Action(Of Form) = If(lAnswers.Count > 0, lAnswers.Dequeue(), Sub(f) f.Close())
                            lForm.BeginInvoke(Sub() lAnswer(lForm))
                        End If
                    ElseIf mClicks.Count > 0 AndAlso mApplication?.CommandManager.ActiveInteraction IsNot Nothing Then
                        mApplication.CommandManager.ActiveInteraction.Click(MouseButtonEnum.kLeftMouseButton, mClicks.Dequeue(), Nothing)
                    End If
                End Sub
            lTimer.Start()
            Action()
        End Using
        Assert.Empty(lAnswers)
        Assert.Empty(lUnexpected)
    End Sub

    Private Shared Function Controls(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    ''' <summary>
    ''' Clicks the first button of the form whose text (without its mnemonic) is one of the given.
    ''' </summary>
    Private Shared Sub Click(ByVal Form As Form, ParamArray Texts As String())
        Controls(Form).OfType(Of Button)().First(Function(b) Texts.Contains(b.Text.Replace("&", ""))).PerformClick()
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal Form As Form, ByVal Name As String) As T
        Return Controls(Form).OfType(Of T)().First(Function(c) c.Name = Name)
    End Function

    ''' <summary>
    ''' The editor of the test step editor in the row with the given caption.
    ''' </summary>
    Private Shared Function Field(ByVal Form As Form, ByVal Caption As String) As Control
        Dim lLabel As Label = Controls(Form).OfType(Of Label)().First(Function(l) l.Text = Caption)
        Dim lTable = CType(lLabel.Parent, TableLayoutPanel)
        Return lTable.GetControlFromPosition(1, lTable.GetRow(lLabel))
    End Function

    ''' <summary>
    ''' Answers the test step editor: sets the number and name (when given), ticks auto-numbering for the rest of a batch, saves.
    ''' </summary>
    Private Shared Function SaveStep(Optional ByVal Number As Integer = 0, Optional ByVal Name As String = Nothing) As Action(Of Form)
        Return Sub(f)
                   If Number > 0 Then Field(f, "Number").Text = CStr(Number)
                   If Name IsNot Nothing Then Field(f, "Name").Text = Name
                   Find(Of CheckBox)(f, "chkAutoNumber").Checked = True
                   Click(f, "Save")
               End Sub
    End Function

    ''' <summary>
    ''' Stamps every annotation of the sheet automatically: the filter dialog is answered without a filter.
    ''' </summary>
    Private Sub StampAll()
        SettingsHandler.GetHandler().FilterDisplay = True
        Execute("CmdAutomaticCreateStamp", Sub(f) Click(f, "Continue without filter"))
    End Sub

    ''' <summary>
    ''' The stamps of the sheet by number.
    ''' </summary>
    Private Function Stamps() As Dictionary(Of Integer, SketchedSymbol)
        Return mDocument.ActiveSheet.SketchedSymbols.Cast(Of SketchedSymbol)().Where(Function(s) s.Name.StartsWith("VDA_Stamp_")).ToDictionary(
            Function(s) CInt(s.AttributeSets("TPAUTOMATION")("NUMBER").Value))
    End Function

    ''' <summary>
    ''' The numbers a drawing object carries in its NUMBER attributes (type key~number; a frame one per row).
    ''' </summary>
    Private Shared Function Numbers(ByVal InventorObject As Object) As List(Of Integer)
        Dim lResult As New List(Of Integer)
        Dim lSets As AttributeSets = InventorObject.AttributeSets
        If lSets.NameIsUsed("TPAUTOMATION") Then
            For Each lAttribute As Inventor.Attribute In lSets("TPAUTOMATION")
                If lAttribute.Name.StartsWith("NUMBER") Then
                    lResult.AddRange(CStr(lAttribute.Value).Split({";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(n) CInt(n.Split("~"c).Last())))
                End If
            Next
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' The test steps of the active type, read from the drawing's PROJECT attribute by the add-in's
    ''' project handler, by number.
    ''' </summary>
    Private Function Steps() As Dictionary(Of Integer, TestStepBase)
        Return New ProjectHandler(mApplication).GetProject().TestSteps.ToDictionary(Function(s) s.Number)
    End Function

    <Fact>
    Public Sub AutomaticStampingFiltersAndNumbersTheAnnotationsViewByViewClockwise()
        Start()
        SettingsHandler.GetHandler().FilterDisplay = True
        ' The filter dialog: reference dimensions off, hole and thread notes on, not shown again (the ticked box says so).
        Dim lCaption As String = Nothing
        Execute("CmdAutomaticCreateStamp",
                Sub(f)
                    For Each lBox In Controls(f).OfType(Of CheckBox)()
                        lBox.Checked = Not {"chkReferenceDimensions", "chkDimensionWithTolerancesOnly", "chkHolesThreadsWithTolerances"}.Contains(lBox.Name)
                    Next
                    lCaption = Find(Of CheckBox)(f, "chkDisplayAgain").Text
                    Click(f, "Continue with filter")
                End Sub)
        Assert.Equal("Don't show again", lCaption)
        Assert.False(SettingsHandler.GetHandler().FilterDisplay)
        SettingsHandler.GetHandler().FilterDisplay = True

        ' The side view (upper right) first, then the front view, each clockwise from the top, then what lies in no view.
        Dim lStamps = Stamps()
        Dim lSteps = Steps()
        Assert.Equal(Enumerable.Range(1, 10), lStamps.Keys.OrderBy(Function(n) n))
        Assert.Equal(Enumerable.Range(1, 10), lSteps.Keys.OrderBy(Function(n) n))
        Dim lSheet As Sheet = mDocument.ActiveSheet
        Dim lDimensions = lSheet.DrawingDimensions
        Dim lOrder As Object() = {lDimensions(4), lSheet.DrawingNotes.HoleThreadNotes(1), lDimensions(1), lDimensions(2), lSheet.SurfaceTextureSymbols(1),
                                  lSheet.DrawingNotes.ChamferNotes(1), lSheet.FeatureControlFrames(1), lSheet.FeatureControlFrames(1), lSheet.DrawingNotes(1), lSheet.SketchedSymbols("Weld1")}
        For lNumber = 1 To 10
            Assert.Contains(lNumber, Numbers(lOrder(lNumber - 1)))
            Assert.Equal(CStr(lNumber), lStamps(lNumber).GetResultText(lStamps(lNumber).Definition.Sketch.TextBoxes(1)))
        Next
        Assert.Empty(Numbers(lDimensions(3)))
        Assert.Equal(120, CDbl(CType(lSteps(3), Object).NominalValue.Value))
        Assert.Equal(0.1, CDbl(CType(lSteps(3), Object).NominalValue.Deviation.UpperDeviation), 6)
        Assert.Equal("120 ±0.1", CType(lSteps(3), TestStepDimension).Text)
        Assert.Equal("H7", CType(lSteps(4), Object).NominalValue.Deviation.ISODeviation)
        Assert.Equal("°", CType(lSteps(1), Object).NominalValue.Unit.Unit)
        mAddIn.Deactivate()
    End Sub

    <Fact>
    Public Sub ManualStampingEditsTheFirstStepAndNumbersTheRestUntilCancel()
        ' Length and the reference dimension form a baseline set.
        Start(Drawing.Replace("Name=""Length""", "Name=""Length"" BaselineSet=""B""").Replace("Name=""Reference""", "Name=""Reference"" BaselineSet=""B"""))
        Dim lDimensions = mDocument.ActiveSheet.DrawingDimensions
        SettingsHandler.GetHandler().MultiSelectAutonumber = False
        SettingsHandler.GetHandler().DimensionSetExcludeReference = False

        ' With single selection the set member stays alone; the editor opens for the first, the rest are numbered on.
        SettingsHandler.GetHandler().DimensionSetSingleSelection = True
        mDocument.SelectSet.Select(lDimensions(1))
        mDocument.SelectSet.Select(lDimensions(2))
        Execute("CmdCreateStamp", SaveStep())
        Assert.Equal({1}, Numbers(lDimensions(1)))
        Assert.Equal({2}, Numbers(lDimensions(2)))
        Assert.Empty(Numbers(lDimensions(3)))

        ' Otherwise a member brings its whole set; the stamped one is left as it is.
        SettingsHandler.GetHandler().DimensionSetSingleSelection = False
        mDocument.SelectSet.Clear()
        mDocument.SelectSet.Select(lDimensions(4))
        mDocument.SelectSet.Select(lDimensions(3))
        Execute("CmdCreateStamp", SaveStep())
        Assert.Equal({3}, Numbers(lDimensions(4)))
        Assert.Equal({4}, Numbers(lDimensions(3)))
        Assert.Equal({1}, Numbers(lDimensions(1)))

        ' Cancel in the editor ends the batch.
        mDocument.SelectSet.Clear()
        mDocument.SelectSet.Select(mDocument.ActiveSheet.DrawingNotes.HoleThreadNotes(1))
        mDocument.SelectSet.Select(mDocument.ActiveSheet.SurfaceTextureSymbols(1))
        Execute("CmdCreateStamp", Sub(f) Click(f, "Cancel"))
        Assert.Equal(Enumerable.Range(1, 4), Stamps().Keys.OrderBy(Function(n) n))
        Assert.Equal(Enumerable.Range(1, 4), Steps().Keys.OrderBy(Function(n) n))
        Assert.Equal("°", CType(Steps()(3), Object).NominalValue.Unit.Unit)
        mAddIn.Deactivate()
    End Sub

    <Fact>
    Public Sub WizardStampsTheNamedDimensionsInTurnBackRollsBackAndCancelAbortsAll()
        Start()
        Dim lWizard As Form = Nothing
        ' Clicks on the sheet (on an annotation, else on an empty place), then on a button of the wizard.
        Dim lStep = Sub(Entity As Object, Place As Point2d, Button As String)
                        If Entity IsNot Nothing OrElse Place IsNot Nothing Then
                            mApplication.CommandManager.ActiveInteraction.Click(MouseButtonEnum.kLeftMouseButton, If(Place, Entity?.Position), Entity)
                        End If
                        Answering(Sub() Find(Of Button)(lWizard, Button).PerformClick())
                    End Sub
        Execute("CmdWizardCreateStamp")
        lWizard = System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Name = "frmWizard")
        lStep(Nothing, Nothing, "btnNext")
        lStep(mDocument.ActiveSheet.DrawingDimensions(1), Nothing, "btnNext")
        lStep(mDocument.ActiveSheet.DrawingDimensions(2), Nothing, "btnNext")
        ' Back takes the diameter off again; it goes on the angle instead.
        lStep(Nothing, Nothing, "btnBack")
        lStep(mDocument.ActiveSheet.DrawingDimensions(4), Nothing, "btnNext")
        lStep(mDocument.ActiveSheet.DrawingNotes.ChamferNotes(1), Nothing, "btnNext")
        ' The hardness is free: a typed value, stamped where the sheet was clicked; Next finishes.
        Find(Of System.Windows.Forms.TextBox)(lWizard, "txtValue").Text = "58"
        lStep(Nothing, New Point2d(25, 8), "btnNext")

        Dim lSheet As Sheet = mDocument.ActiveSheet
        Assert.Equal({1}, Numbers(lSheet.DrawingDimensions(1)))
        Assert.Empty(Numbers(lSheet.DrawingDimensions(2)))
        Assert.Equal({2}, Numbers(lSheet.DrawingDimensions(4)))
        Assert.Equal({3}, Numbers(lSheet.DrawingNotes.ChamferNotes(1)))
        Assert.Equal(25, Stamps()(4).Position.X)
        Dim lSteps = Steps()
        Assert.Equal({"Overall length", "Diameter", "Chamfer", "Hardness"}, lSteps.Values.OrderBy(Function(s) s.Number).Select(Function(s) s.Name))
        Assert.Equal(58, CDbl(CType(lSteps(4), Object).NominalValue))

        ' Cancel takes back all the wizard stamped, also what it stamped before its button was pressed again.
        Execute("CmdWizardCreateStamp")
        lWizard = System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Name = "frmWizard")
        lStep(Nothing, Nothing, "btnNext")
        lStep(mDocument.ActiveSheet.DrawingDimensions(2), Nothing, "btnNext")
        Assert.Equal(5, Stamps().Count)
        ' Pressed again, the wizard starts anew: the diameter's stamp goes, the reference dimension's comes.
        Execute("CmdWizardCreateStamp")
        lWizard = System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Name = "frmWizard")
        lStep(Nothing, Nothing, "btnNext")
        lStep(mDocument.ActiveSheet.DrawingDimensions(3), Nothing, "btnNext")
        Assert.Equal(5, Stamps().Count)
        lStep(Nothing, Nothing, "btnCancel")
        Assert.Equal(Enumerable.Range(1, 4), Stamps().Keys.OrderBy(Function(n) n))
        Assert.Equal(Enumerable.Range(1, 4), Steps().Keys.OrderBy(Function(n) n))
        Assert.Empty(Numbers(mDocument.ActiveSheet.DrawingDimensions(2)))
        Assert.Empty(Numbers(mDocument.ActiveSheet.DrawingDimensions(3)))
        mAddIn.Deactivate()
    End Sub

    <Fact>
    Public Sub FreeStampsTakeTheirStepFromTheEditorAndGoWhereTheSheetIsClicked()
        Start()
        mClicks.Enqueue(New Point2d(30, 10))
        Execute("CmdCreateFreeStampValue", Sub(f)
                                               Field(f, "Value").Text = "58"
                                               Field(f, "Unit").Text = "HRC"
                                               SaveStep(Name:="Hardness")(f)
                                           End Sub)
        mClicks.Enqueue(New Point2d(32, 10))
        Execute("CmdCreateFreeStampText", Sub(f)
                                              Field(f, "Text").Text = "Batch number"
                                              SaveStep(Name:="Marking")(f)
                                          End Sub)
        ' Other: the type is chosen first.
        Dim lSurface = Sub(f As Form)
                           Dim lTypes = Find(Of ComboBox)(f, "cmbTestStepType")
                           lTypes.SelectedItem = lTypes.Items.Cast(Of TestStepInfo)().First(Function(t) t.TestStepType = EnumTestStepType.Surface)
                           Click(f, "OK")
                       End Sub
        mClicks.Enqueue(New Point2d(34, 10))
        Execute("CmdCreateFreeStampOther", lSurface, SaveStep())

        Dim lStamps = Stamps()
        Assert.Equal({30.0, 32.0, 34.0}, {1, 2, 3}.Select(Function(n) lStamps(n).Position.X))
        Dim lSteps = Steps()
        Assert.Equal({EnumTestStepType.Value, EnumTestStepType.Text, EnumTestStepType.Surface}, {1, 2, 3}.Select(Function(n) lSteps(n).TestStepType).ToArray())
        Assert.Equal({"Hardness", "Marking"}, {1, 2}.Select(Function(n) lSteps(n).Name))
        Assert.Equal({58.0, 3.0}, {CType(lSteps(1), TestStepValue).NominalValue, CType(lSteps(1), TestStepValue).Precision})
        Assert.Equal("HRC", CType(lSteps(1), TestStepValue).Unit)
        Assert.Equal("Batch number", CType(lSteps(2), TestStepText).Text)

        ' Escape instead of a click ends each command; a click on the stopped interaction, noted, would be needed otherwise.
        Dim lClicked As New List(Of String)
        For Each lCommand In {"CmdCreateFreeStampValue", "CmdCreateFreeStampText", "CmdCreateFreeStampOther"}
            Dim lStopped As InteractionEvents = Nothing
            Using lEscape As New Timer With {.Interval = 50}
                AddHandler lEscape.Tick, Sub()
                                             If lStopped IsNot Nothing Then
                                                 lClicked.Add(lCommand)
                                                 lStopped.Click(MouseButtonEnum.kLeftMouseButton, New Point2d(40, 10), Nothing)
                                                 lStopped = Nothing
                                             ElseIf mApplication.CommandManager.ActiveInteraction IsNot Nothing Then
                                                 lStopped = mApplication.CommandManager.ActiveInteraction
                                                 lStopped.Stop()
                                             End If
                                         End Sub
                lEscape.Start()
                Execute(lCommand, If(lCommand.EndsWith("Other"), {lSurface, SaveStep()}, {SaveStep()}))
            End Using
        Next
        Assert.Empty(lClicked)
        mAddIn.Deactivate()
    End Sub

    <Fact>
    Public Sub EditingTheStepBehindAStampToATakenNumberShiftsTheFollowingStepsAndStamps()
        Start()
        StampAll()
        ' The drawing is saved and opened again: the add-in knows its stamps and objects from the drawing alone.
        Reopen()
        Dim lThread As Object = mDocument.ActiveSheet.DrawingNotes.HoleThreadNotes(1)
        Dim lSurface As Object = mDocument.ActiveSheet.SurfaceTextureSymbols(1)
        Assert.Equal({2}, Numbers(lThread))
        Assert.Equal({5}, Numbers(lSurface))

        ' The thread's step becomes number 5 (inserted, as confirmed): 5 to 11 move up by one.
        mDocument.SelectSet.Select(Stamps()(2))
        Execute("CmdEditStamp", SaveStep(Number:=5))
        Assert.Single(mMessages)
        Assert.Equal({5}, Numbers(lThread))
        Assert.Equal({6}, Numbers(lSurface))
        Dim lNumbers = {1}.Concat(Enumerable.Range(3, 10))
        Assert.Equal(lNumbers, Stamps().Keys.OrderBy(Function(n) n))
        Assert.Equal(lNumbers, Steps().Keys.OrderBy(Function(n) n))
        Assert.Equal("12", Stamps()(12).GetResultText(Stamps()(12).Definition.Sketch.TextBoxes(1)))
        Assert.Equal(EnumTestStepType.Surface, Steps()(6).TestStepType)

        ' While the released drawing locks number changes, the number cannot be edited.
        Dim lLocked As Boolean
        Try
            SettingsHandler.GetHandler().DisableNumberChange = True
            SettingsHandler.GetHandler().DisableNumberChangeProperty = "D_UD_STATUS"
            SettingsHandler.GetHandler().DisableNumberChangeValue = "Released"
            mDocument.SelectSet.Clear()
            mDocument.SelectSet.Select(Stamps()(5))
            Execute("CmdEditStamp", Sub(f)
                                        lLocked = CType(Field(f, "Number"), System.Windows.Forms.TextBox).ReadOnly
                                        Click(f, "Cancel")
                                    End Sub)
        Finally
            SettingsHandler.GetHandler().DisableNumberChange = False
        End Try
        Assert.True(lLocked)
        mAddIn.Deactivate()
    End Sub

    <Fact>
    Public Sub RefreshTurnsMovedStampsTowardsTheirObjectsTakesTheirDataAndKeepsTheNumbers()
        Start()
        StampAll()
        ' The drawing is saved and opened again, its length changed from 120 to 125 meanwhile.
        Reopen(Function(x) x.Replace("Text=""120""", "Text=""125""").Replace("ModelValue=""12""", "ModelValue=""12.5"""))
        Dim lLength As Object = mDocument.ActiveSheet.DrawingDimensions(1)
        Dim lNames = Stamps().ToDictionary(Function(s) s.Key, Function(s) s.Value.Name)
        ' The length's stamp is dragged to the other side of the dimension; the angle is moved below its stamp.
        Stamps()(3).Position = New Point2d(20, 24)
        mDocument.ActiveSheet.DrawingDimensions(4).Position = New Point2d(31, 20)

        Try
            SettingsHandler.GetHandler().RefreshStampData = True
            Execute("CmdRefreshStamps")
        Finally
            SettingsHandler.GetHandler().RefreshStampData = False
        End Try
        Assert.Equal(Enumerable.Range(1, 11), Stamps().Keys.OrderBy(Function(n) n))
        Assert.Equal(Enumerable.Range(1, 11), Steps().Keys.OrderBy(Function(n) n))
        For Each lNumber In {1, 3}
            Assert.NotEqual(lNames(lNumber), Stamps()(lNumber).Name)
            Assert.Equal("VDA_Stamp_" & Steps()(lNumber).StampAngle, Stamps()(lNumber).Name)
        Next
        Assert.Equal(20, Stamps()(3).Position.X)
        Assert.Equal({3}, Numbers(lLength))
        Assert.Equal(125, CDbl(CType(Steps()(3), Object).NominalValue.Value))
        mAddIn.Deactivate()
    End Sub

    <Fact>
    Public Sub RefreshAndRenumberCloseTheGapsInStampOrder()
        Start()
        StampAll()
        Dim lLength As Object = mDocument.ActiveSheet.DrawingDimensions(1)
        Dim lWeld As Object = mDocument.ActiveSheet.SketchedSymbols("Weld1")
        Stamps()(1).Delete()
        Stamps()(2).Delete()

        Execute("CmdRefreshRenumberStamps")
        Assert.Equal(Enumerable.Range(1, 9), Stamps().Keys.OrderBy(Function(n) n))
        Assert.Equal(Enumerable.Range(1, 9), Steps().Keys.OrderBy(Function(n) n))
        Assert.Equal({1}, Numbers(lLength))
        Assert.Equal({9}, Numbers(lWeld))
        Assert.Equal("1", Stamps()(1).GetResultText(Stamps()(1).Definition.Sketch.TextBoxes(1)))
        Assert.Equal(EnumTestStepType.Dimension, Steps()(1).TestStepType)
        mAddIn.Deactivate()
    End Sub

    <Fact>
    Public Sub DeleteAllRemovesTheStampsTheirNumbersAndTheTestPlanOfTheActiveType()
        Start()
        StampAll()
        Execute("CmdDeleteStamps")
        Assert.Single(mMessages)
        Assert.Empty(Stamps())
        Assert.Empty(Steps())
        Dim lSheet As Sheet = mDocument.ActiveSheet
        For Each lObject In lSheet.DrawingDimensions.Cast(Of Object)().Concat(lSheet.DrawingNotes.HoleThreadNotes.Cast(Of Object)()).Concat(
                lSheet.DrawingNotes.ChamferNotes.Cast(Of Object)()).Concat(lSheet.FeatureControlFrames.Cast(Of Object)()).Concat(lSheet.SketchedSymbols.Cast(Of Object)())
            Assert.Empty(Numbers(lObject))
        Next
        mAddIn.Deactivate()
    End Sub

    <Fact>
    Public Sub DocumentEventsKeepStampsObjectsAndStepsTogether()
        Start()
        StampAll()
        Dim lSheet As Sheet = mDocument.ActiveSheet
        Dim lBore As Object = lSheet.DrawingDimensions(2)
        Dim lChamfer As Object = lSheet.DrawingNotes.ChamferNotes(1)
        Assert.Equal({6}, Numbers(lChamfer))

        ' Edit follows a selection of exactly one stamp.
        mDocument.SelectSet.Select(Stamps()(1))
        Assert.True(mControls("CmdEditStamp").Enabled)
        mDocument.SelectSet.Select(lBore)
        Assert.False(mControls("CmdEditStamp").Enabled)
        mDocument.SelectSet.Clear()

        ' Deleting a stamped object deletes its stamps (a frame's, one a row) and their steps.
        lSheet.DrawingDimensions(1).Delete()
        lSheet.FeatureControlFrames(1).Delete()
        ' Deleting a stamp takes its number from the object (a dimension, a chamfer note) and deletes its step.
        Stamps()(4).Delete()
        Stamps()(6).Delete()
        Dim lLeft = {1, 2, 5, 9, 10, 11}
        Assert.Equal(lLeft, Stamps().Keys.OrderBy(Function(n) n))
        Assert.Equal(lLeft, Steps().Keys.OrderBy(Function(n) n))
        Assert.Empty(Numbers(lBore))
        Assert.Empty(Numbers(lChamfer))
        mAddIn.Deactivate()
    End Sub

End Class
