Imports System.IO
Imports System.Runtime.InteropServices
Imports DocumentFormat.OpenXml.Packaging
Imports Xl = DocumentFormat.OpenXml.Spreadsheet
Imports Inventor
Imports Talratra.Testplan.Common.Export
Imports Talratra.Testplan.Common.TestplanTypes

''' <summary>
''' The export of the Inventor add-in (007) in the Inventor stand-in: interactive through the export
''' command with its dialogs answered, and by automation through the add-in's Automation object as
''' the host hands it out. The drawing is stamped by the add-in's automatic stamp command.
''' </summary>
Public Class InventorExportTests

    Private Const Prefix As String = "TALRATRA:InventorTestplanAutomation:"
    ''' <summary>
    ''' Expected both as the CSV's first line and as cells A1 to F1 of the Excel sheet joined with
    ''' semicolons.
    ''' </summary>
    Private Const Header As String = "Number;Name;Nominal value;Lower deviation;Upper deviation;Unit"
    ''' <summary>
    ''' Row endings after the number and an empty name; the tests put the step number in front.
    ''' </summary>
    Private Const LengthRow As String = ";;160.0;-0.1;0.1;mm"
    Private Const BoreRow As String = ";;20.000;0.000;0.021;mm"
    ''' <summary>
    ''' Three annotations, and so three stamps: the Length and Bore dimensions and a feature control
    ''' frame. Expected texts are ten times the model values, for example ModelValue 16 with Upper
    ''' 0.01 gives 160.0 and 0.1.
    ''' </summary>
    Private Const Drawing As String = "<DrawingDocument><Layer Name=""Testplan"" /><Sheet Name=""Sheet:1"" Width=""42"" Height=""29.7"">" &
        "<DrawingView Name=""Front"" Position=""14 15"" Width=""18"" Height=""10""><DrawingCurve Start=""6 11"" End=""22 11"" />" &
        "<DrawingCurve Start=""22 11"" End=""22 19"" /><DrawingCurve Start=""22 19"" End=""6 19"" /><DrawingCurve Start=""6 19"" End=""6 11"" /></DrawingView>" &
        "<LinearGeneralDimension Name=""Length"" View=""Front"" CurveOne=""3"" CurveTwo=""1"" Position=""14 21"" Text=""160"" ModelValue=""16"" Precision=""0"" TolerancePrecision=""1"" ToleranceType=""2"" Upper=""0.01"" Lower=""-0.01"" DimensionType=""1"" />" &
        "<DiameterGeneralDimension Name=""Bore"" View=""Front"" CurveOne=""1"" Position=""3 16"" Text=""Ø20"" ModelValue=""2"" Precision=""0"" TolerancePrecision=""3"" ToleranceType=""10"" HoleTolerance=""H7"" Upper=""0.0021"" Lower=""0"" />" &
        "<FeatureControlFrame Name=""Frame"" View=""Front"" Position=""18 24""><LeaderNode Position=""16 19"" Curve=""2"" /><FeatureControlFrameRow GeometricCharacteristic=""8"" Tolerance=""0.05"" DatumOne=""A"" /></FeatureControlFrame>" &
        "</Sheet></DrawingDocument>"

    ''' <summary>
    ''' All output of a test goes under this folder, which the constructor wipes.
    ''' </summary>
    Private ReadOnly mFolder As String = Path.Combine(Path.GetTempPath(), "InventorExportTests")
    ''' <summary>
    ''' Base path without an extension; each test appends the extension of its file type.
    ''' </summary>
    Private ReadOnly mTarget As String = Path.Combine(mFolder, "out", "plan")
    ''' <summary>
    ''' The shipped Excel templates sit beside the assembly of ExportHandler.
    ''' </summary>
    Private ReadOnly mTemplates As String = Path.GetDirectoryName(GetType(ExportHandler).Assembly.Location)
    Private mApplication As Inventor.Application
    Private mAddIn As ApplicationAddInServer
    ''' <summary>
    ''' Type names of the visible forms, added once per tick, so asserts collapse them with
    ''' Distinct.
    ''' </summary>
    Private mForms As New List(Of String)
    Private mControls As New Dictionary(Of String, ControlDefinition)

    Public Sub New()
        ' xUnit creates a new instance for each test, so every test runs under en-US, with a point
        ' as decimal separator, and on an emptied folder.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.GetCultureInfo("en-US")
        If Directory.Exists(mFolder) Then Directory.Delete(mFolder, True)
        Directory.CreateDirectory(Path.GetDirectoryName(mTarget))
    End Sub

    ''' <summary>
    ''' Opens the drawing, creates the add-in by its ProgId, enters it among the application's add-ins
    ''' as the host does, activates it and collects its ribbon controls.
    ''' </summary>
    Private Function Start(ByVal DrawingXml As String) As DrawingDocument
        Dim lDrawing As String = Path.Combine(mFolder, "shaft.idw.xml")
        System.IO.File.WriteAllText(lDrawing, DrawingXml)
        mApplication = New Inventor.Application()
        mApplication.Open(lDrawing)
        Dim lType As Type = GetType(Talratra.Testplan.AddInApplication).Assembly.GetTypes().Single(
            Function(t) t.GetCustomAttributes(GetType(ProgIdAttribute), False).Cast(Of ProgIdAttribute)().Any(
                Function(p) p.Value = "Talratra.Testplan.Inventor.StandardAddInServer"))
        mAddIn = CType(Activator.CreateInstance(lType), ApplicationAddInServer)
        ' Registering the add-in is what lets Automation find it later by its id.
        mApplication.ApplicationAddIns.Add(mAddIn)
        ' With no Answer given, every dialog shown during activation is closed.
        Answering(Sub() mAddIn.Activate(New ApplicationAddInSite(mApplication), True), Nothing)
        mApplication.UserInterfaceManager.UserInterfaceEvents.RaiseEnvironmentChange("DLxDrawingEnvironment",
                                                                                      EnvironmentStateEnum.kActivateEnvironmentState)
        For Each lPanel As RibbonPanel In mApplication.UserInterfaceManager.Ribbons("Drawing").RibbonTabs("id_TabTestPlan").RibbonPanels
            For Each lControl As CommandControl In lPanel.CommandControls
                For Each lDefinition In lControl.Popup.DefaultIfEmpty(lControl.ControlDefinition).Where(Function(d) d IsNot Nothing)
                    mControls(lDefinition.InternalName.Replace(Prefix, "")) = lDefinition
                Next
            Next
        Next
        Return CType(mApplication.ActiveDocument, DrawingDocument)
    End Function

    ''' <summary>
    ''' Stamps every drawing element by the automatic stamp command, without a filter.
    ''' </summary>
    Private Sub StampAll()
        ' The automatic stamp command shows a filter dialog, which is answered with
        ' btnContinueNoFilter.
        Answering(Sub() Execute("CmdAutomaticCreateStamp"), Sub(f) Click(f, "btnContinueNoFilter"))
    End Sub

    ''' <summary>
    ''' Behind the licence check: the disabled button's definition is executed directly.
    ''' </summary>
    Private Sub Execute(ByVal Name As String)
        CType(mControls(Name), ButtonDefinition).Execute()
    End Sub

    ''' <summary>
    ''' Runs the action while a timer notes each open form by type, closes message boxes and hands
    ''' the other forms to Answer.
    ''' </summary>
    Private Sub Answering(ByVal Action As Action, ByVal Answer As Action(Of Form))
        Using lTimer As New Timer With {.Interval = 100}
            AddHandler lTimer.Tick, Sub()
                                        For Each lForm As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
                                            mForms.Add(lForm.GetType().Name)
                                            ' Forms still open on the next tick, 100 ms later, are
                                            ' handed to Answer again.
                                            If lForm.GetType().DeclaringType Is GetType(MessageBox) OrElse Answer Is Nothing Then lForm.Close() Else Answer(lForm)
                                        Next
                                    End Sub
            lTimer.Start()
            Action()
        End Using
    End Sub

    Private Shared Function Find(ByVal Parent As Form, ByVal Name As String) As System.Windows.Forms.Control
        ' Searches all depths; Single throws unless exactly one control has that name.
        Return Parent.Controls.Find(Name, True).Single()
    End Function

    Private Shared Function Descendants(ByVal Parent As System.Windows.Forms.Control) As IEnumerable(Of System.Windows.Forms.Control)
        ' Each child comes before its own descendants.
        Return Parent.Controls.Cast(Of System.Windows.Forms.Control)().SelectMany(Function(c) Descendants(c).Prepend(c))
    End Function

    Private Shared Sub Click(ByVal Parent As Form, ByVal Name As String)
        CType(Find(Parent, Name), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Runs the export command: the options dialog gets the file type of the target's extension, the
    ''' target and the named check boxes ticked (the others cleared); the validation dialog is
    ''' answered with ValidationButton; every other dialog is closed.
    ''' </summary>
    Private Sub ExportInteractive(ByVal Target As String, ByVal ValidationButton As String, ByVal ParamArray Checked As String())
        ' Cleared so the asserts see only the forms of this export.
        mForms.Clear()
        Answering(Sub() Execute("CmdExport"),
                  Sub(f)
                      Select Case f.GetType().Name
                          Case "frmExportOptions"
                              Dim lFileType = CType(Find(f, "cmbFileType"), ComboBox)
                              ' The file type is matched by the target's extension, for example
                              ' ".csv"; Single throws if no type, or more than one, matches.
                              lFileType.SelectedItem = lFileType.Items.Cast(Of ExportFileType)().Single(Function(t) t.Extension = Path.GetExtension(Target))
                              Find(f, "txtTargetFileName").Text = Target
                              ' Each of the five boxes is ticked only if it is named in Checked,
                              ' so any box left out is cleared.
                              For Each lCheck In {"chkHideWorksheet", "chkCreatePDFTarget", "chkCreatePDFSource", "chkExportAuthorData", "chkAddTolerances"}
                                  CType(Find(f, lCheck), CheckBox).Checked = Checked.Contains(lCheck)
                              Next
                              Click(f, "btnExport")
                          Case "frmExportValidation"
                              ' Used only if the validation dialog appears; callers passing
                              ' Nothing expect that it does not.
                              Click(f, ValidationButton)
                          Case Else
                              f.Close()
                      End Select
                  End Sub)
    End Sub

    Private Function ExportSettings() As Talratra.Testplan.Common.Export.SettingsHandler
        Return Talratra.Testplan.SettingsHandler.GetHandler().GetCustomSettingsHandlerByName("ExportSettingsHandler")
    End Function

    <Fact>
    Public Sub CsvWithPdfsAndAuthorDataHidesTheStampLayerOnlyInTheAuthorPdf()
        Dim lDocument = Start(Drawing)
        ' The active type's layer is set to the Testplan layer of Drawing and is restored in
        ' Finally.
        Dim lType = TestplanTypeHandler.Instance.ActiveType
        Dim lLayer = lType.Layer
        lType.Layer = "Testplan"
        Try
            StampAll()
            Assert.Equal(3, lDocument.ActiveSheet.SketchedSymbols.Count)

            ExportInteractive(mTarget & ".csv", Nothing, "chkCreatePDFTarget", "chkCreatePDFSource", "chkExportAuthorData")

            ' Read with the system's default encoding.
            Dim lLines = System.IO.File.ReadAllLines(mTarget & ".csv", System.Text.Encoding.Default)
            Assert.Equal(Header, lLines(0))
            ' Sorting makes stamp order irrelevant; the whole array is compared, so the frame's
            ' stamp must add no data row.
            Assert.Equal({"1" & LengthRow, "2" & BoreRow}, lLines.Skip(1).OrderBy(Function(l) l).ToArray())
            Assert.Contains("VDA_Stamp_", System.IO.File.ReadAllText(mTarget & ".pdf"))
            ' The PDF of the source drawing is expected in the drawing's folder, under the
            ' target's base name.
            Assert.Contains("VDA_Stamp_", System.IO.File.ReadAllText(Path.Combine(mFolder, "plan.pdf")))
            ' The author PDF leaves out the stamps but keeps the drawing, and the layer is visible
            ' again afterwards.
            Assert.DoesNotContain("VDA_Stamp_", System.IO.File.ReadAllText(mTarget & "_Author.pdf"))
            Assert.Contains("Length", System.IO.File.ReadAllText(mTarget & "_Author.pdf"))
            Assert.True(lDocument.StylesManager.Layers("Testplan").Visible)
            Assert.Contains("plan_Author.pdf", System.IO.File.ReadAllText(mTarget & ".tpp"))
            Assert.Equal({"frmExportOptions", "frmExportSuccess"}, mForms.Distinct())
            ' The choices are kept for the next export.
            Assert.Contains("<FileType>.csv</FileType>", System.IO.File.ReadAllText(Path.Combine(Talratra.Testplan.SettingsHandler.GetHandler().ApplicationDataPath, "Export.options")))
        Finally
            lType.Layer = lLayer
            mAddIn?.Deactivate()
        End Try
    End Sub

    Private Shared Function Cells(ByVal FileName As String, ByRef MacroEnabled As Boolean) As Dictionary(Of String, String)
        Using lDocument = SpreadsheetDocument.Open(FileName, False)
            ' Set from the package type, so .xlsm must come out macro-enabled and .xlsx must not.
            MacroEnabled = lDocument.DocumentType = DocumentFormat.OpenXml.SpreadsheetDocumentType.MacroEnabledWorkbook
            Dim lSheet = lDocument.WorkbookPart.Workbook.Sheets.Elements(Of Xl.Sheet).Single(Function(s) s.Name = "Testplan")
            ' Maps each cell reference to its text, read from the inline string when there is one,
            ' otherwise from the cell value.
            Return CType(lDocument.WorkbookPart.GetPartById(lSheet.Id), WorksheetPart).Worksheet.Descendants(Of Xl.Cell).ToDictionary(
                Function(c) c.CellReference.Value, Function(c) If(c.InlineString IsNot Nothing, c.InlineString.InnerText, c.CellValue.Text))
        End Using
    End Function

    <Fact>
    Public Sub ExcelIsWrittenIntoTheShippedTemplatesTestplanSheet()
        Start(Drawing)
        StampAll()
        Try
            For Each lExtension In {".xlsx", ".xlsm"}
                ' The template as chosen on an earlier export.
                ExportSettings().ExportOptions.DefaultExcelTemplateFile = Path.Combine(mTemplates, "Testplan" & lExtension)
                ExportInteractive(mTarget & lExtension, Nothing)

                Dim lMacroEnabled As Boolean
                Dim lCells = Cells(mTarget & lExtension, lMacroEnabled)
                Assert.Equal(lExtension = ".xlsm", lMacroEnabled)
                Assert.Equal(Header, String.Join(";", {"A1", "B1", "C1", "D1", "E1", "F1"}.Select(Function(c) lCells(c))))
                Assert.Equal({"1", "2"}, {lCells("A2"), lCells("A3")}.OrderBy(Function(n) n))
                Assert.Equal({"160", "20"}, {lCells("C2"), lCells("C3")}.OrderBy(Function(n) n))
                ' Only rows 2 and 3 hold steps; the frame adds no row.
                Assert.False(lCells.ContainsKey("A4"))
                ' Metadata: the drawing's file, folder and common tolerance class at rows 5000 to 4998.
                Assert.Equal({"SOURCEFILE", "'shaft.idw.xml", "-1", "TEXT"}, {"A5000", "B5000", "C5000", "D5000"}.Select(Function(c) lCells(c)))
                Assert.Equal({"SOURCEPATH", "'" & mFolder}, {"A4999", "B4999"}.Select(Function(c) lCells(c)))
                Assert.Equal("COMMONTOLERANCE", lCells("A4998"))
                Assert.Equal({"frmExportOptions", "frmExportSuccess"}, mForms.Distinct())
            Next
        Finally
            mAddIn.Deactivate()
        End Try
    End Sub

    <Fact>
    Public Sub JalnenorHasACharacteristicPerStep()
        Dim lDocument = Start(Drawing)
        Try
            ' JALNENOR needs a description: the length is stamped by hand and named in the step dialog.
            lDocument.SelectSet.Select(lDocument.ActiveSheet.DrawingDimensions(1))
            Answering(Sub() Execute("CmdCreateStamp"),
                      Sub(f)
                          ' The name box is found through the row of the "Name" label in its
                          ' table, in column 1.
                          Dim lLabel = Descendants(f).OfType(Of Label)().First(Function(l) l.Text = "Name")
                          Dim lTable = CType(lLabel.Parent, TableLayoutPanel)
                          lTable.GetControlFromPosition(1, lTable.GetRow(lLabel)).Text = "L1"
                          Descendants(f).OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                      End Sub)
            ExportInteractive(mTarget & ".jalnenor", Nothing)

            ' One block for step 1, carrying the name L1, the nominal 160 and the deviations -0.1
            ' and 0.1.
            Assert.Equal({"K0100 1", "K2001/1 1", "K2002/1 L1", "K2101/1 160", "K2112/1 -0.1", "K2113/1 0.1"},
                         System.IO.File.ReadAllLines(mTarget & ".jalnenor"))
            ' No part number: the writer's warning is shown before the success.
            Assert.Equal({"frmExportOptions", "frmJALNENORValidation", "frmExportSuccess"}, mForms.Distinct())
        Finally
            mAddIn.Deactivate()
        End Try
    End Sub

    <Fact>
    Public Sub AStepThatDiffersFromTheDrawingIsShownAndCancelStopsTheExport()
        Dim lDocument = Start(Drawing)
        StampAll()
        ' The add-in is deactivated before the save, and Start below opens a fresh application on
        ' the changed text.
        mAddIn.Deactivate()
        ' The stamped drawing, saved and changed outside: the length is now 165.
        lDocument.Save()
        Dim lFile = lDocument.FullFileName
        ' ModelValue 16 becomes 16.5, so the drawing now shows 165 while the stamped step still
        ' holds 160.
        System.IO.File.WriteAllText(lFile, System.IO.File.ReadAllText(lFile).Replace("ModelValue=""16""", "ModelValue=""16.5"""))
        Start(System.IO.File.ReadAllText(lFile))
        Try
            ' An export cancelled in its options dialog before any file type was ever chosen writes nothing.
            ExportSettings().ExportOptions.DefaultFileType = Nothing
            Answering(Sub() Execute("CmdExport"), Sub(f) f.Close())
            Assert.False(System.IO.File.Exists(mTarget & ".csv"))

            ' The changed length brings up the validation dialog; btnCancel stops the export
            ' before any file exists.
            ExportInteractive(mTarget & ".csv", "btnCancel")
            Assert.Equal({"frmExportOptions", "frmExportValidation"}, mForms.Distinct())
            Assert.False(System.IO.File.Exists(mTarget & ".csv"))

            ' Continue exports the steps as they stand in the test plan.
            ExportInteractive(mTarget & ".csv", "btnContinue")
            ' Continue writes the step's stored value, 160.0, not the drawing's 165.
            Assert.Contains("160.0;", System.IO.File.ReadAllText(mTarget & ".csv"))
        Finally
            mAddIn.Deactivate()
        End Try
    End Sub

    ''' <summary>
    ''' The add-in's Automation object as the host hands it out to programs that drive Inventor.
    ''' </summary>
    Private Function Automation() As Object
        ' Found by id only because Start added the add-in to ApplicationAddIns; returned as
        ' Object, so its members are called late-bound.
        Return mApplication.ApplicationAddIns.ItemById("{92C66D5F-1731-4B47-8FAA-A651DF4498CD}").Automation
    End Function

    <Fact>
    Public Sub AutomationExportsAStampedDrawingWithoutDialogs()
        Start(Drawing)
        StampAll()
        mForms.Clear()
        Try
            Dim lHasBubbles As Boolean
            ' Automation runs without dialogs. lHasBubbles comes back True because stamps exist,
            ' and the CSV has a header plus two rows, three lines in all.
            Assert.True(Automation().Export(mTarget & ".csv", "", False, False, True, False, "", lHasBubbles))
            Assert.True(lHasBubbles)
            Assert.Equal(3, System.IO.File.ReadAllLines(mTarget & ".csv").Length)
            Assert.True(System.IO.File.Exists(mTarget & ".tpp"))

            lHasBubbles = False
            Assert.True(Automation().ExportExcel(mTarget & ".xlsx", "", False, False, False, False, "", Path.Combine(mTemplates, "Testplan.xlsx"), False, lHasBubbles))
            Assert.True(lHasBubbles)
            ' The literal False only fills the ByRef parameter; the macro flag is not checked
            ' here.
            Assert.Equal("Number", Cells(mTarget & ".xlsx", False)("A1"))
            Assert.Empty(mForms)
        Finally
            mAddIn.Deactivate()
        End Try
    End Sub

    <Fact>
    Public Sub AutomationOnAnEmptyDrawingWritesNothingAndRefusesOtherExtensions()
        Start("<DrawingDocument><Sheet Name=""Sheet:1"" Width=""42"" Height=""29.7"" /></DrawingDocument>")
        Try
            ' Preset to True so the assert proves the call sets it to False.
            Dim lHasBubbles As Boolean = True
            ' With nothing stamped, the call still returns True but writes no file.
            Assert.True(Automation().Export(mTarget & ".csv", "", False, False, False, False, "", lHasBubbles))
            Assert.False(lHasBubbles)
            Assert.False(System.IO.File.Exists(mTarget & ".csv"))
            lHasBubbles = True
            Assert.True(Automation().ExportExcel(mTarget & ".xlsx", "", False, False, False, False, "", Path.Combine(mTemplates, "Testplan.xlsx"), False, lHasBubbles))
            Assert.False(lHasBubbles)

            ' Excel only through ExportExcel, nothing but Excel there; no file type for .pdf.
            Assert.False(Automation().Export(mTarget & ".xlsx", "", False, False, False, False, "", lHasBubbles))
            Assert.False(Automation().Export(mTarget & ".pdf", "", False, False, False, False, "", lHasBubbles))
            Assert.False(Automation().ExportExcel(mTarget & ".csv", "", False, False, False, False, "", "", False, lHasBubbles))
        Finally
            mAddIn.Deactivate()
        End Try
    End Sub

End Class
