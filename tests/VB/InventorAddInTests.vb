Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Inventor

''' <summary>
''' The Inventor add-in (007) loaded as the host stand-in loads it: created by its ProgId, activated on a
''' drawing, the drawing environment activated.
''' </summary>
Public Class InventorAddInTests

    ''' <summary>
    ''' Internal names of the add-in's control definitions begin with this prefix, which is stripped
    ''' to form the keys of mControls.
    ''' </summary>
    Private Const Prefix As String = "TALRATRA:InventorTestplanAutomation:"

    Private mApplication As Inventor.Application
    Private mAddIn As ApplicationAddInServer
    ''' <summary>
    ''' Captions of the message boxes closed by Answering, gathered across Start and every later
    ''' command.
    ''' </summary>
    Private mMessages As New List(Of String)
    ''' <summary>
    ''' A definition that turns up twice under the same name overwrites the earlier entry.
    ''' </summary>
    Private mControls As New Dictionary(Of String, ControlDefinition)

    ''' <summary>
    ''' Opens the drawing, creates the add-in by its ProgId, activates it (answering the message boxes)
    ''' and collects the controls of its Drawing ribbon tab by internal name.
    ''' </summary>
    Private Sub Start(ByVal DrawingXml As String)
        ' A fixed file in the temp folder, rewritten by each test.
        Dim lDrawing As String = Path.Combine(Path.GetTempPath(), "InventorAddInTests.idw.xml")
        ' When DrawingXml is Nothing, the example drawing's content is written instead.
        System.IO.File.WriteAllText(lDrawing, If(DrawingXml, System.IO.File.ReadAllText(ExampleDrawing())))
        mApplication = New Inventor.Application()
        mApplication.Open(lDrawing)

        ' Single throws unless exactly one type in the add-in's assembly carries this ProgId.
        Dim lType As Type = GetType(Talratra.Testplan.AddInApplication).Assembly.GetTypes().Single(
            Function(t) t.GetCustomAttributes(GetType(ProgIdAttribute), False).Cast(Of ProgIdAttribute)().Any(
                Function(p) p.Value = "Talratra.Testplan.Inventor.StandardAddInServer"))
        mAddIn = CType(Activator.CreateInstance(lType), ApplicationAddInServer)
        ' Activation can show message boxes, so it runs inside Answering; True is passed as
        ' Activate's FirstTime flag.
        Answering(Sub() mAddIn.Activate(New ApplicationAddInSite(mApplication), True))
        ' The Drawing ribbon tab is read only after the drawing environment is reported as
        ' activated.
        mApplication.UserInterfaceManager.UserInterfaceEvents.RaiseEnvironmentChange("DLxDrawingEnvironment",
                                                                                      EnvironmentStateEnum.kActivateEnvironmentState)

        Dim lTab As RibbonTab = mApplication.UserInterfaceManager.Ribbons("Drawing").RibbonTabs("id_TabTestPlan")
        For Each lPanel As RibbonPanel In lTab.RibbonPanels
            For Each lControl As CommandControl In lPanel.CommandControls
                ' Each entry of a control's popup is collected; DefaultIfEmpty falls back to the
                ' control's own definition, and Where drops a null one.
                For Each lDefinition In lControl.Popup.DefaultIfEmpty(lControl.ControlDefinition).Where(Function(d) d IsNot Nothing)
                    mControls(lDefinition.InternalName.Replace(Prefix, "")) = lDefinition
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Runs the action while a timer notes and closes each message box (a form under Mono) and clicks the
    ''' Save or Continue no filter button (every kind of annotation) of any other dialog.
    ''' </summary>
    Private Sub Answering(ByVal Action As Action)
        ' The timer ticks only while Action pumps messages, for example inside a modal dialog, and
        ' Using disposes it once Action returns.
        Using lTimer As New Timer With {.Interval = 100}
            AddHandler lTimer.Tick, Sub()
                                        ' ToList takes a snapshot, because closing forms changes
                                        ' OpenForms during the loop.
                                        For Each lForm As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
                                            ' Message box forms are recognised as types nested in
                                            ' MessageBox.
                                            If lForm.GetType().DeclaringType Is GetType(MessageBox) Then
                                                mMessages.Add(lForm.Text)
                                                lForm.Close()
                                            Else
                                                ' The null-conditional call leaves a dialog without
                                                ' such a button untouched, to be looked at again on
                                                ' the next tick.
                                                Buttons(lForm).FirstOrDefault(Function(b) b.Text = "Save" OrElse b.Text = "Continue without filter")?.PerformClick()
                                            End If
                                        Next
                                    End Sub
            lTimer.Start()
            Action()
        End Using
    End Sub

    ''' <summary>
    ''' The host stand-in's example drawing: a shaft in two views with toleranced dimensions and notes.
    ''' </summary>
    Private Shared Function ExampleDrawing() As String
        ' Walks up from the base directory, one parent at a time, until
        ' stubs/InventorHost/Example.idw.xml exists below it.
        Dim lFolder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until System.IO.File.Exists(Path.Combine(lFolder, "stubs", "InventorHost", "Example.idw.xml"))
            lFolder = Path.GetDirectoryName(lFolder.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return Path.Combine(lFolder, "stubs", "InventorHost", "Example.idw.xml")
    End Function

    Private Shared Function Buttons(ByVal Parent As Control) As IEnumerable(Of Button)
        ' Buttons directly in the parent come first, then those found recursively in each child
        ' control.
        Return Parent.Controls.OfType(Of Button)().Concat(Parent.Controls.Cast(Of Control)().SelectMany(Function(c) Buttons(c)))
    End Function

    <Fact>
    Public Sub ActivateBuildsTheDrawingRibbonAndLeavesTheLicensedCommandsDisabled()
        ' A sheet with no views or annotations.
        Start("<DrawingDocument><Sheet Name=""Sheet:1"" Width=""42"" Height=""29.7"" /></DrawingDocument>")

        ' The rebuilt licence library fails the add-in's hash check: it says so and runs unlicensed.
        Assert.Single(mMessages)
        ' The 22 expected names are compared after sorting, so ribbon order does not matter, but a
        ' missing or extra control fails.
        Assert.Equal({"CmdAutomaticCreateStamp", "CmdCreateStamp", "CmdCreateFreeStampText", "CmdCreateFreeStampValue",
                      "CmdCreateFreeStampOther", "CmdWizardCreateStamp", "CmdRefreshStamps", "CmdRefreshRenumberStamps",
                      "CmdDeleteStamps", "CopyToTestplan", "CmdEditStamp", "CmdEditTestplanTypes", "CmdSelectTestplanType",
                      "CmdToogleLayer", "CmdCreateTable", "CmdProjectParameter", "CmdExport", "CmdOptions", "CmdFeedback",
                      "CmdHelp", "CmdInfo", "CmdDebug"}.OrderBy(Function(n) n), mControls.Keys.OrderBy(Function(n) n))
        For Each lLicensed In {"CmdAutomaticCreateStamp", "CmdCreateStamp", "CmdExport", "CmdCreateTable", "CmdProjectParameter",
                               "CmdDeleteStamps", "CmdWizardCreateStamp", "CmdEditTestplanTypes", "CmdSelectTestplanType"}
            ' The name goes in as the message, so a failure shows which control it concerns.
            Assert.False(mControls(lLicensed).Enabled, lLicensed)
        Next
        For Each lFree In {"CmdOptions", "CmdInfo", "CmdHelp", "CmdFeedback", "CmdDebug"}
            Assert.True(mControls(lFree).Enabled, lFree)
        Next
        mAddIn.Deactivate()
    End Sub

    <Fact>
    Public Sub CreateStampPutsANumberedStampOnTheSelectedDimension()
        ' One view with two horizontal curves, at y 11 and 19, and a linear dimension between
        ' them.
        Start("<DrawingDocument><Sheet Name=""Sheet:1"" Width=""42"" Height=""29.7"">" &
              "<DrawingView Name=""Front"" Position=""14 15"" Width=""18"" Height=""10""><DrawingCurve Start=""6 11"" End=""22 11"" /><DrawingCurve Start=""6 19"" End=""22 19"" /></DrawingView>" &
              "<LinearGeneralDimension Name=""Height"" View=""Front"" CurveOne=""0"" CurveTwo=""1"" Position=""24 15"" Text=""80"" ModelValue=""8"" Precision=""0"" TolerancePrecision=""1"" ToleranceType=""2"" Upper=""0.01"" Lower=""-0.01"" DimensionType=""2"" />" &
              "</Sheet></DrawingDocument>")
        Dim lDocument = CType(mApplication.ActiveDocument, DrawingDocument)
        ' Inventor collections are indexed from 1.
        Dim lDimension As DrawingDimension = lDocument.ActiveSheet.DrawingDimensions(1)
        lDocument.SelectSet.Select(lDimension)

        ' Behind the licence check: the disabled button's definition is executed directly.
        Answering(Sub() CType(mControls("CmdCreateStamp"), ButtonDefinition).Execute())

        Dim lStamp As SketchedSymbol = lDocument.ActiveSheet.SketchedSymbols.Cast(Of SketchedSymbol)().Single()
        Assert.StartsWith("VDA_Stamp_", lStamp.Name)
        ' The first stamp gets number 1, stored in the NUMBER attribute of the TPAUTOMATION set
        ' and shown as the text of its first text box.
        Assert.Equal(1, lStamp.AttributeSets("TPAUTOMATION")("NUMBER").Value)
        Assert.Equal("1", lStamp.GetResultText(lStamp.Definition.Sketch.TextBoxes(1)))
        ' The only message is still the one from activation; the stamp command added none.
        Assert.Single(mMessages)
        mAddIn.Deactivate()
    End Sub

    <Fact>
    Public Sub AutomaticStampingStampsEveryAnnotationOfTheSheetOnce()
        Start(Nothing)
        Dim lSheet As Sheet = CType(mApplication.ActiveDocument, DrawingDocument).ActiveSheet

        Answering(Sub() CType(mControls("CmdAutomaticCreateStamp"), ButtonDefinition).Execute())

        ' Four dimensions, the hole and chamfer notes, the note, the surface symbol and the frame's two rows.
        Dim lNumbers = lSheet.SketchedSymbols.Cast(Of SketchedSymbol)().Select(Function(s) CInt(s.AttributeSets("TPAUTOMATION")("NUMBER").Value))
        ' Sorted numbers equal to 1 through 10 mean ten stamps, with no gap and no number used
        ' twice.
        Assert.Equal(Enumerable.Range(1, 10), lNumbers.OrderBy(Function(n) n))
        mAddIn.Deactivate()
    End Sub

    <Fact>
    Public Sub ExportWritesTheStampedDimensionsWithTheirDeviations()
        Start(Nothing)
        Answering(Sub() CType(mControls("CmdAutomaticCreateStamp"), ButtonDefinition).Execute())
        Dim lFile As String = Path.Combine(Path.GetTempPath(), "InventorAddInTests.csv")
        Dim lHasBubbles As Boolean

        ' lHasBubbles is passed ByRef and set by the call.
        Assert.True(CBool(mAddIn.Automation.Export(lFile, "", True, False, False, False, "", lHasBubbles)))

        Dim lLines As String() = System.IO.File.ReadAllLines(lFile)
        ' Each row ends with nominal, lower deviation, upper deviation and unit, separated by
        ' semicolons, in the drawing's precision.
        Assert.Contains(lLines, Function(l) l.EndsWith(";160.0;-0.1;0.1;mm"))
        Assert.Contains(lLines, Function(l) l.EndsWith(";20.000;0.000;0.021;mm"))
        Assert.Contains(lLines, Function(l) l.EndsWith(";45.0;-0.5;0.5;°"))
        ' Only the PDF header is checked, on the file with the CSV's base name.
        Assert.StartsWith("%PDF", System.IO.File.ReadAllText(Path.ChangeExtension(lFile, ".pdf")))
        mAddIn.Deactivate()
    End Sub

End Class
