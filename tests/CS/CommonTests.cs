using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using Talratra.Testplan.Common;
using Talratra.Testplan.Common.CommonTolerances;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Export.Settings;
using Talratra.Testplan.Common.JALNENOR;
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Units;
using Xunit;
using ExportSettingsHandler = Talratra.Testplan.Common.Export.Settings.SettingsHandler;
using JalnenorSettingsHandler = Talratra.Testplan.Common.Export.Settings.JALNENOR.SettingsHandler;

namespace Talratra.Tests
{
    /// <summary>
    /// Settings of the C# Common library in a temporary folder, joined as the add-in joins them.
    /// </summary>
    internal sealed class CommonSetup : ISettingsHandler, IDisposable
    {
        public readonly string Folder = Path.Combine(Path.GetTempPath(), "common-" + Guid.NewGuid().ToString("N"));
        public readonly Talratra.Testplan.Common.CustomProperties.Settings.SettingsHandler Properties;
        public readonly Talratra.Testplan.Common.CommonTolerances.Settings.SettingsHandler Tolerances;
        public readonly Talratra.Testplan.Common.Calculations.Settings.SettingsHandler Calculations;
        public readonly Talratra.Testplan.Common.Project.Settings.SettingsHandler ProjectSettings;
        public readonly ExportSettingsHandler Export;
        public readonly JalnenorSettingsHandler Jalnenor;

        public CommonSetup()
        {
            Directory.CreateDirectory(Folder);
            Properties = new Talratra.Testplan.Common.CustomProperties.Settings.SettingsHandler(Folder, Folder);
            ExportValueBase.PropertySettingsHandler = Properties;
            Tolerances = new Talratra.Testplan.Common.CommonTolerances.Settings.SettingsHandler(Folder, Folder, Properties);
            Calculations = new Talratra.Testplan.Common.Calculations.Settings.SettingsHandler(Folder);
            ExportValueBase.CalculationSettingsHandler = Calculations;
            ExportTypeInfo.ResetTypeList();
            ProjectSettings = new Talratra.Testplan.Common.Project.Settings.SettingsHandler(Folder);
            var exportOptions = new CustomExportOptions();
            exportOptions.SupportedFileTypes.AddRange(FileTypeInfo.FileTypes);
            Export = new ExportSettingsHandler(Folder, Folder, exportOptions);
            Jalnenor = new JalnenorSettingsHandler(Folder, ProjectSettings);
        }

        public ICustomSettingsHandler GetCustomSettingsHandlerByName(string name)
        {
            return new ICustomSettingsHandler[] { Properties, Tolerances, Export, Jalnenor }.FirstOrDefault(h => h.Name == name);
        }

        public void Dispose()
        {
            Directory.Delete(Folder, true);
        }

        public static ExportValueBase Value(EnumTestStepType type, string id)
        {
            return ExportTypeInfo.TypeList.Where(t => t.TestStepType == type).SelectMany(t => t.Values).First(v => v.Id == new Guid(id));
        }
    }

    public class CommonTests
    {
        private static Project NewProject()
        {
            var project = new Project();
            var dimension = new TestStepDimension { Number = 1 };
            dimension.NominalValue.Value = 25;
            dimension.NominalValue.Unit = UnitHandler.Instance.GetUnitByIdentifier("mm");
            dimension.NominalValue.Deviation.DeviationType = EnumDeviationType.Value;
            dimension.NominalValue.Deviation.LowerDeviation = -0.1;
            dimension.NominalValue.Deviation.UpperDeviation = 0.2;
            var chamfer = new TestStepChamfer { Number = 2 };
            chamfer.Distance.Value = 0.5;
            chamfer.Angle.Value = 45;
            var text = new TestStepText { Number = 3, Text = "Deburr all edges" };
            project.TestSteps.AddRange(new TestStepBase[] { text, chamfer, dimension });
            var drawing = new ParameterDefinition("DRAWING") { DisplayName = "Drawing", ParameterType = EnumParameterType.Text, SourceType = SourceTypeInfo.GetByKey(-1), DefaultValue = "" };
            project.Parameters.Add(new ProjectParameter(drawing) { Value = "D-4711" });
            return project;
        }

        /// <summary>
        /// Number, nominal value and the two deviations in columns 1 to 4, as the options page maps them.
        /// </summary>
        private static void MapColumns(CommonSetup setup)
        {
            string[] names = { "Number", "Nominal", "Lower", "Upper" };
            for (int i = 0; i < names.Length; i++) setup.Export.Columns.Add(new ColumnDefinition { Name = names[i], Position = i });
            void Map(EnumTestStepType type, string value, int column) => setup.Export.GetMappingByValue(CommonSetup.Value(type, value)).Column = setup.Export.Columns[column];
            foreach (var type in new[] { EnumTestStepType.Dimension, EnumTestStepType.Chamfer, EnumTestStepType.Text })
            {
                Map(type, "49860778-5931-4C48-84A4-FE13882E3152", 0);
            }
            Map(EnumTestStepType.Dimension, "C41209CE-B261-48AE-896F-1C8EB2F47378", 1);
            Map(EnumTestStepType.Dimension, "E1AA6CD2-1709-4970-B916-29A7B48BC213", 2);
            Map(EnumTestStepType.Dimension, "6C162D95-86EA-4677-AB02-699104FA590D", 3);
            Map(EnumTestStepType.Chamfer, "5F407EEA-FC3F-4999-B6F3-1CD7001905F2", 1);
            Map(EnumTestStepType.Text, "B59C5114-7314-4372-8763-88B16623B716", 1);
        }

        private static bool Export(CommonSetup setup, Project project, FileTypeInfo fileType, string target, string template = null)
        {
            var type = new TestplanType { Key = "QS", DisplayName = "Quality" };
            var options = new ExportOptionsSettings { TargetFileName = target, DefaultFileType = fileType, DefaultExcelTemplateFile = template, DefaultTestplanType = type };
            return ExportHandler.RunExportSilent(options, setup,
                o => project.GetTestStepData(o, setup.Export, false),
                () => setup.Export.Columns.OrderBy(c => c.Position).Select(c => c.Name).ToArray(),
                o => project.Parameters.Select((p, i) => new MetaDataInfo(i + 1, p.Definition.DisplayName, p.Value.ToString(), p.Definition)).ToList(),
                null, t => new List<Talratra.Testplan.Common.Export.ValidationResult>(), null, t => project);
        }

        [Fact]
        public void ProjectExportsToCsvXlsxXmlAndJalnenor()
        {
            using (var setup = new CommonSetup())
            {
                MapColumns(setup);
                Project project = NewProject();
                List<FileTypeInfo> types = FileTypeInfo.FileTypes;

                string csv = Path.Combine(setup.Folder, "plan.csv");
                Assert.True(Export(setup, project, types.First(t => t.Extension == ".csv"), csv));
                string[] lines = File.ReadAllLines(csv);
                Assert.Equal("Number;Nominal;Lower;Upper", lines[0]);
                Assert.StartsWith("1;25", lines[1]);
                Assert.Equal(new[] { "1", "2", "3" }, lines.Skip(1).Select(l => l.Split(';')[0]));
                Assert.Contains("Deburr all edges", lines[3]);

                string template = Path.Combine(setup.Folder, "template.xlsx");
                CreateWorkbook(template);
                string xlsx = Path.Combine(setup.Folder, "plan.xlsx");
                Assert.True(Export(setup, project, types.First(t => t.Extension == ".xlsx"), xlsx, template));
                using (SpreadsheetDocument book = SpreadsheetDocument.Open(xlsx, false))
                {
                    Sheet sheet = book.WorkbookPart.Workbook.Sheets.Elements<Sheet>().Single(s => s.Name == "TESTPLAN");
                    var rows = ((WorksheetPart)book.WorkbookPart.GetPartById(sheet.Id)).Worksheet.Descendants<Row>().ToDictionary(r => (int)r.RowIndex.Value);
                    string Cell(int row, int col) => CellText(book, rows[row].Elements<Cell>().ElementAt(col - 1));
                    Assert.Equal("Number", Cell(1, 1));
                    Assert.Equal("1", Cell(2, 1));
                    Assert.Equal("25", Cell(2, 2));
                    Assert.Equal("Drawing", Cell(5002, 1));
                    Assert.Equal("'D-4711", Cell(5002, 2));
                }

                string xml = Path.Combine(setup.Folder, "plan.xml");
                Assert.True(Export(setup, project, types.First(t => t.Extension == ".xml"), xml));
                XDocument document = XDocument.Load(xml);
                Assert.Equal("D-4711", document.Descendants("Parameter").Single().Element("Value").Value);
                Assert.Equal(3, document.Root.Element("TestSteps").Elements().Count());

                setup.Jalnenor.GetMappingByValue(CommonSetup.Value(EnumTestStepType.Dimension, "49860778-5931-4C48-84A4-FE13882E3152")).JALNENORValues.Add(ValueInfo.CharacteristicValues.Single(v => v.Key == "K2001"));
                setup.Jalnenor.GetMappingByValue(CommonSetup.Value(EnumTestStepType.Dimension, "C41209CE-B261-48AE-896F-1C8EB2F47378")).JALNENORValues.Add(ValueInfo.CharacteristicValues.Single(v => v.Key == "K2101"));
                setup.Jalnenor.GetMappingByValue(CommonSetup.Value(EnumTestStepType.Dimension, "956D3DAF-59AD-4DBA-8AED-328DF18ED785")).JALNENORValues.Add(ValueInfo.CharacteristicValues.Single(v => v.Key == "K2002"));
                string jalnenor = Path.Combine(setup.Folder, "plan.jalnenor");
                Assert.True(Export(setup, project, types.First(t => t.Extension == ".jalnenor"), jalnenor));
                string[] kLines = File.ReadAllLines(jalnenor);
                Assert.Contains("K2001/1 1", kLines);
                Assert.Contains("K2101/1 25", kLines);
            }
        }

        private static void CreateWorkbook(string file)
        {
            using (SpreadsheetDocument book = SpreadsheetDocument.Create(file, DocumentFormat.OpenXml.SpreadsheetDocumentType.Workbook))
            {
                WorkbookPart workbook = book.AddWorkbookPart();
                workbook.Workbook = new Workbook(new Sheets());
                foreach (string name in new[] { "Report", "TESTPLAN" })
                {
                    WorksheetPart part = workbook.AddNewPart<WorksheetPart>();
                    part.Worksheet = new Worksheet(new SheetData());
                    workbook.Workbook.Sheets.Append(new Sheet { Id = workbook.GetIdOfPart(part), SheetId = (uint)workbook.Workbook.Sheets.Count() + 1, Name = name });
                }
            }
        }

        private static string CellText(SpreadsheetDocument book, Cell cell)
        {
            if (cell.DataType != null && cell.DataType.Value == CellValues.SharedString)
            {
                return book.WorkbookPart.SharedStringTablePart.SharedStringTable.Elements<SharedStringItem>().ElementAt(int.Parse(cell.CellValue.Text)).InnerText;
            }
            return cell.InlineString?.InnerText ?? cell.CellValue?.Text;
        }
    }
}
