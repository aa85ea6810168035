Imports System.IO
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Export
Imports Talratra.Testplan.Common.Project

''' <summary>
''' The export of a project as the add-in runs it without dialogs, with the default column and
''' JALNENOR mappings shipped beside the library.
''' </summary>
<Collection("Common")>
Public Class CommonExportTests

    ''' <summary>
    ''' Runs the silent export with fixed inputs: the file type is picked by extension, the columns
    ''' are named in Position order, and two metadata entries plus an empty validation list are
    ''' supplied. The other delegates are left Nothing.
    ''' </summary>
    Private Shared Function Export(settings As CommonSettings, project As Project, extension As String, target As String, Optional template As String = "") As Boolean
        ' en-US gives the decimal points the expected text relies on, such as 12.50; the culture
        ' remains set on the thread after the call.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.GetCultureInfo("en-US")
        ' DefaultHideWorksheet is what the xlsx test checks as the hidden sheet state.
        Dim options As New ExportOptionsSettings With {.TargetFileName = target, .DefaultExcelTemplateFile = template, .DefaultHideWorksheet = True,
                                                       .DefaultFileType = ExportFileType.FileTypes.First(Function(t) t.Extension = extension)}
        ' The two metadata entries, Drawing/part.idw and Order/4711, are the ones the xlsx test
        ' finds from row 5001 on.
        Return ExportHandler.RunExportSilent(options, settings,
            Function(o) project.GetTestStepData(o, settings.ExportSettings, False),
            Function() settings.ExportSettings.Columns.OrderBy(Function(c) c.Position).Select(Function(c) c.Name).ToArray(),
            Function(o) New List(Of MetaDataInfo) From {New MetaDataInfo(0, "Drawing", "part.idw", Nothing), New MetaDataInfo(1, "Order", "4711", Nothing)},
            Nothing, Function(t) New List(Of ExportValidationResult), Nothing, Function(t) project)
    End Function

    <Fact>
    Public Sub CsvHasTheHeaderAndARowPerReadingOfEveryMappedValue()
        Dim settings As New CommonSettings
        Dim target = Path.Combine(settings.Folder, "plan.csv")

        Assert.True(Export(settings, CommonTests.NewProject(settings), ".csv", target))

        Dim lines = File.ReadAllLines(target)
        ' The header joins the column names with semicolons, in the order the Export helper sorts
        ' them.
        Assert.Equal("Number;Name;Nominal value;Lower deviation;Upper deviation;Unit", lines(0))
        Assert.Equal("1;D1;12.50;-0.050;0.100;mm", lines(1))
        ' The chamfer's two readings of distance and angle, then a row for each of the seven
        ' measures of both holes.
        Assert.Equal({"2.1", "2.2", "2.3", "2.4"}, lines.Skip(2).Take(4).Select(Function(l) l.Split(";"c)(0)).ToArray())
        Assert.Equal("2.1;C1;1.50;-0.200;0.200;mm", lines(2))
        ' 20 lines = 1 header + 1 dimension + 4 chamfer readings + 7 + 7 hole measures, so H1
        ' fills rows 6 to 12 and H2 rows 13 to 19.
        Assert.Equal(20, lines.Length)
        ' Without a deviation and without a tolerance class the deviation cells stay empty.
        Assert.Equal("3.1;H1;118.000;;;°", lines(6))
        ' Millimetre values show two decimals and deviations three, while angle values such as
        ' 118.000 show three.
        Assert.Equal("3.4;H1;12.00;0.000;1.000;mm", lines(9))
        ' The last line is H2's seventh measure: a value of 0 still gets a CSV row.
        Assert.Equal("4.7;H2;0.000;;;°", lines(19))
    End Sub

    <Fact>
    Public Sub XlsxIsWrittenIntoACopyOfTheTemplate()
        Dim settings As New CommonSettings
        Dim template = Path.Combine(settings.Folder, "template.xlsm")
        ' A macro-enabled template with a single sheet, Info, whose A1 holds "old".
        Using document = SpreadsheetDocument.Create(template, SpreadsheetDocumentType.MacroEnabledWorkbook)
            Dim part = document.AddWorkbookPart()
            part.Workbook = New Workbook(New Sheets())
            Dim sheet = part.AddNewPart(Of WorksheetPart)()
            sheet.Worksheet = New Worksheet(New SheetData(New Row(New Cell With {.CellReference = "A1", .DataType = CellValues.InlineString, .InlineString = New InlineString(New Text("old"))}) With {.RowIndex = 1UI}))
            part.Workbook.Sheets.Append(New Sheet With {.Name = "Info", .SheetId = 1UI, .Id = part.GetIdOfPart(sheet)})
        End Using

        ' The target is asked for as .xlsx, but the file is opened below as plan.xlsm.
        Assert.True(Export(settings, CommonTests.NewProject(settings), ".xlsx", Path.Combine(settings.Folder, "plan.xlsx"), template))

        ' The target takes the template's extension; the new sheet is hidden behind the template's.
        Using document = SpreadsheetDocument.Open(Path.Combine(settings.Folder, "plan.xlsm"), False)
            ' The export adds a sheet named Testplan, and Single requires exactly one of them.
            Dim sheet = document.WorkbookPart.Workbook.Sheets.Elements(Of Sheet).Single(Function(s) s.Name = "Testplan")
            Assert.Equal(SheetStateValues.Hidden, sheet.State.Value)
            ' Cells are keyed by reference; text is read from inline strings and numbers from the
            ' cell value.
            Dim cells = CType(document.WorkbookPart.GetPartById(sheet.Id), WorksheetPart).Worksheet.Descendants(Of Cell).ToDictionary(
                Function(c) c.CellReference.Value, Function(c) If(c.InlineString IsNot Nothing, c.InlineString.InnerText, c.CellValue.Text))
            Assert.Equal("Number", cells("A1"))
            Assert.Equal("Unit", cells("F1"))
            Assert.Equal("1", cells("A2"))
            ' Numeric cells hold the plain number, 12.5 and -0.2, not the CSV's formatted 12.50
            ' and -0.200.
            Assert.Equal("12.5", cells("C2"))
            Assert.Equal("2.1", cells("A3"))
            Assert.Equal("-0.2", cells("D3"))
            ' Rows 2 to 20 hold the same 19 readings as the CSV, so A21 must be absent.
            Assert.Equal("4.7", cells("A20"))
            Assert.False(cells.ContainsKey("A21"))
            ' Metadata entries begin at row 5001, one row each: the name in A, the value in B with
            ' an apostrophe prefix, and fixed entries in C and D.
            Assert.Equal("Drawing", cells("A5001"))
            Assert.Equal("'part.idw", cells("B5001"))
            Assert.Equal("-1", cells("C5001"))
            Assert.Equal("TEXT", cells("D5001"))
            ' The apostrophe is trimmed, so the numeric-looking value passes with or without the
            ' prefix.
            Assert.Equal("4711", cells("B5002").TrimStart("'"c))
        End Using
    End Sub

    <Fact>
    Public Sub JalnenorHasACharacteristicPerReadingOfEveryValueThatIsSet()
        Dim settings As New CommonSettings
        Dim target = Path.Combine(settings.Folder, "plan.jalnenor")
        ' The nominal value also goes to the text field K2091, before its numeric field K2101.
        Dim jalnenorSettings = CType(settings.GetCustomSettingsHandlerByName(JALNENOR.SettingsHandler.SETTINGSHANDLER_NAME), JALNENOR.SettingsHandler)
        ' Single requires exactly one Dimension mapping that carries K2101; the new value is
        ' inserted at index 0.
        jalnenorSettings.Mappings.Single(Function(m) m.Value.TypeInfo.ID = "Dimension" AndAlso m.JALNENORValues.Any(Function(v) v.Key = "K2101")).JALNENORValues.Insert(
            0, Talratra.Testplan.Common.JALNENOR.ValueInfo.CharacteristicValues.Single(Function(v) v.Key = "K2091"))

        Assert.True(Export(settings, CommonTests.NewProject(settings), ".jalnenor", target))

        ' Measures of 0 give no characteristic: one dimension, four chamfer readings and the drill
        ' point angle and thread depth of the tapped hole.
        Dim lines = File.ReadAllLines(target)
        ' 7 equals the 1 + 4 + 2 characteristics listed above.
        Assert.Equal("K0100 7", lines(0))
        Assert.Contains("K2001/1 1", lines)
        Assert.Contains("K2002/1 D1", lines)
        ' The same nominal value appears unformatted here and as 12.50 in K2091.
        Assert.Contains("K2101/1 12.5", lines)
        Assert.Contains("K2091/1 12.50", lines)
        ' These values match D1's deviations, -0.050 and 0.100, in the CSV.
        Assert.Contains("K2112/1 -0.05", lines)
        Assert.Contains("K2113/1 0.1", lines)
        ' Characteristic 2 is the first chamfer reading, so after 2.1 to 2.4 the sixth and seventh
        ' are 3.1 and 3.2.
        Assert.Contains("K2001/2 2.1", lines)
        Assert.Contains("K2001/7 3.2", lines)
    End Sub
End Class
