/*
 * Tests for the C# Common library: export to CSV, XLSX, XML and JALNENOR, deviation lookups
 * through ISO fits and tolerance classes, calculation formulas, settings round trips, the step
 * edit dialog, step number checks and project save and load. CommonSetup builds the settings
 * handlers in a fresh temporary folder, and the tests that need settings create one in a using
 * block so that the folder is deleted at the end. NewProject builds a three-step project with one
 * parameter, MapColumns maps its values to four export columns, and Export runs the silent export
 * with callbacks that read from that project and those settings. CommonSetup also writes static
 * state: the two handlers on ExportValueBase and the export type list. That state stays set after
 * Dispose and is replaced by the next CommonSetup.
 */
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
        /// <summary>
        /// A new GUID in N form (32 hex digits, no dashes) for each instance, so two setups do not
        /// share a settings folder. Dispose deletes the folder with everything in it.
        /// </summary>
        public readonly string Folder = Path.Combine(Path.GetTempPath(), "common-" + Guid.NewGuid().ToString("N"));
        public readonly Talratra.Testplan.Common.CustomProperties.Settings.SettingsHandler Properties;
        public readonly Talratra.Testplan.Common.CommonTolerances.Settings.SettingsHandler Tolerances;
        public readonly Talratra.Testplan.Common.Calculations.Settings.SettingsHandler Calculations;
        public readonly Talratra.Testplan.Common.Project.Settings.SettingsHandler ProjectSettings;
        /// <summary>
        /// Export and Jalnenor use the two SettingsHandler classes aliased at the top of the file.
        /// Several namespaces used here each declare a class of that name, which is why the other
        /// fields spell out the full name.
        /// </summary>
        public readonly ExportSettingsHandler Export;
        public readonly JalnenorSettingsHandler Jalnenor;

        /// <summary>
        /// Properties is built first because the tolerance handler takes it as an argument.
        /// ProjectSettings is built before Jalnenor for the same reason.
        /// </summary>
        public CommonSetup()
        {
            Directory.CreateDirectory(Folder);
            // Both folder arguments are the temporary folder here.
            // HandlersSeedFromTheShippedDefaultFiles instead passes the base directory as the
            // second argument to the tolerance and table handlers.
            Properties = new Talratra.Testplan.Common.CustomProperties.Settings.SettingsHandler(Folder, Folder);
            // A static field, so it outlives this setup and is overwritten only by the next
            // CommonSetup.
            ExportValueBase.PropertySettingsHandler = Properties;
            Tolerances = new Talratra.Testplan.Common.CommonTolerances.Settings.SettingsHandler(Folder, Folder, Properties);
            Calculations = new Talratra.Testplan.Common.Calculations.Settings.SettingsHandler(Folder);
            ExportValueBase.CalculationSettingsHandler = Calculations;
            // Rebuilds the static list of export types and their values that CommonSetup.Value
            // searches. CalculationFormulaGivesItsValueAndABadOneAnError calls it again after
            // adding a calculation, so that a value named State exists for the dimension type.
            ExportTypeInfo.ResetTypeList();
            ProjectSettings = new Talratra.Testplan.Common.Project.Settings.SettingsHandler(Folder);
            var exportOptions = new CustomExportOptions();
            // Every file type FileTypeInfo lists is put into the export options, including the
            // four that ProjectExportsToCsvXlsxXmlAndJalnenor exports to.
            exportOptions.SupportedFileTypes.AddRange(FileTypeInfo.FileTypes);
            Export = new ExportSettingsHandler(Folder, Folder, exportOptions);
            Jalnenor = new JalnenorSettingsHandler(Folder, ProjectSettings);
            // The export handlers seed from the defaults shipped beside the library; these tests start without them.
            Export.Columns.Clear();
            Export.Mappings.Clear();
            // The JALNENOR export therefore carries only the characteristic fields that
            // ProjectExportsToCsvXlsxXmlAndJalnenor adds itself.
            Jalnenor.Mappings.Clear();
        }

        /// <summary>
        /// Looks a handler up by its Name among four: properties, tolerances, export and JALNENOR.
        /// Calculations and project settings are not offered. An unknown name gives null through
        /// FirstOrDefault.
        /// </summary>
        public ICustomSettingsHandler GetCustomSettingsHandlerByName(string name)
        {
            return new ICustomSettingsHandler[] { Properties, Tolerances, Export, Jalnenor }.FirstOrDefault(h => h.Name == name);
        }

        public void Dispose()
        {
            Directory.Delete(Folder, true);
        }

        /// <summary>
        /// Finds the export value with the given GUID among the values of every type whose
        /// TestStepType matches. First throws when nothing matches, which fails the calling test.
        /// The id string is parsed anew for each value compared.
        /// </summary>
        public static ExportValueBase Value(EnumTestStepType type, string id)
        {
            return ExportTypeInfo.TypeList.Where(t => t.TestStepType == type).SelectMany(t => t.Values).First(v => v.Id == new Guid(id));
        }
    }

    /// <summary>
    /// Apart from HandlersSeedFromTheShippedDefaultFiles, which reads the default files in the base
    /// directory, the tests read and write only their own CommonSetup folder.
    /// </summary>
    public class CommonTests
    {
        /// <summary>
        /// The steps go in as text 3, chamfer 2, dimension 1, against number order. So TestSteps[0]
        /// is the text step and TestSteps[2] is the dimension, which
        /// NumberValidatorReportsADuplicateStepNumber and
        /// ProjectFactoryWritesAProjectAndReadsItBack rely on. The CSV and XML exports are expected
        /// to list the steps as 1, 2, 3.
        /// </summary>
        private static Project NewProject()
        {
            var project = new Project();
            var dimension = new TestStepDimension { Number = 1 };
            dimension.NominalValue.Value = 25;
            dimension.NominalValue.Unit = UnitHandler.Instance.GetUnitByIdentifier("mm");
            // Plain deviations: 25 mm with -0.1 and +0.2. The save-and-load test sets the upper
            // one to null before saving.
            dimension.NominalValue.Deviation.DeviationType = EnumDeviationType.Value;
            dimension.NominalValue.Deviation.LowerDeviation = -0.1;
            dimension.NominalValue.Deviation.UpperDeviation = 0.2;
            var chamfer = new TestStepChamfer { Number = 2 };
            chamfer.Distance.Value = 0.5;
            chamfer.Angle.Value = 45;
            var text = new TestStepText { Number = 3, Text = "Deburr all edges" };
            project.TestSteps.AddRange(new TestStepBase[] { text, chamfer, dimension });
            // The single project parameter. Its value D-4711 is expected as 'D-4711 in the XLSX
            // and as D-4711 in the XML.
            var drawing = new ParameterDefinition("DRAWING") { DisplayName = "Drawing", ParameterType = EnumParameterType.Text, SourceType = SourceTypeInfo.GetByKey(-1), DefaultValue = "" };
            project.Parameters.Add(new ProjectParameter(drawing) { Value = "D-4711" });
            return project;
        }

        /// <summary>
        /// Number, nominal value and the two deviations in columns 1 to 4, as the options page maps them.
        /// </summary>
        private static void MapColumns(CommonSetup setup)
        {
            // Clears again even though CommonSetup already did, so calling this also resets a
            // setup whose columns a test has changed.
            setup.Export.Columns.Clear();
            setup.Export.Mappings.Clear();
            string[] names = { "Number", "Nominal", "Lower", "Upper" };
            // Position is zero based (0 to 3), while the summary counts the columns from 1.
            // Export's header callback orders the names by Position.
            for (int i = 0; i < names.Length; i++) setup.Export.Columns.Add(new ColumnDefinition { Name = names[i], Position = i });
            // Local helper that points the mapping of one export value at a column, chosen by list
            // index. Index and Position agree here because the columns were added in Position
            // order.
            void Map(EnumTestStepType type, string value, int column) => setup.Export.GetMappingByValue(CommonSetup.Value(type, value)).Column = setup.Export.Columns[column];
            // The same value id goes into the Number column for all three step types. The CSV
            // check expects 1, 2 and 3 in that column.
            foreach (var type in new[] { EnumTestStepType.Dimension, EnumTestStepType.Chamfer, EnumTestStepType.Text })
            {
                Map(type, "49860778-5931-4C48-84A4-FE13882E3152", 0);
            }
            // The dimension fills columns 1 to 3 (Nominal, Lower, Upper), so its CSV row is
            // expected to begin 1;25.
            Map(EnumTestStepType.Dimension, "C41209CE-B261-48AE-896F-1C8EB2F47378", 1);
            Map(EnumTestStepType.Dimension, "E1AA6CD2-1709-4970-B916-29A7B48BC213", 2);
            Map(EnumTestStepType.Dimension, "6C162D95-86EA-4677-AB02-699104FA590D", 3);
            // The chamfer and the text step each map one value into column 1 and nothing into
            // columns 2 and 3.
            Map(EnumTestStepType.Chamfer, "5F407EEA-FC3F-4999-B6F3-1CD7001905F2", 1);
            Map(EnumTestStepType.Text, "B59C5114-7314-4372-8763-88B16623B716", 1);
        }

        /// <summary>
        /// Runs the export without a dialog. fileType and target choose the format and path, the
        /// template is passed only by the XLSX case, and a fixed testplan type QS is passed. The
        /// callbacks give the step data from the project and the export mappings, the header names
        /// of the columns sorted by Position, and the parameters as MetaDataInfo numbered from 1.
        /// The validation callback always returns an empty list. The result is what RunExportSilent
        /// returns, which each call asserts is true.
        /// </summary>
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
                // The CSV has ';' as separator and a header line made of the column names.
                Assert.Equal("Number;Nominal;Lower;Upper", lines[0]);
                Assert.StartsWith("1;25", lines[1]);
                // The number column reads 1, 2, 3, although NewProject added the steps as 3, 2, 1.
                Assert.Equal(new[] { "1", "2", "3" }, lines.Skip(1).Select(l => l.Split(';')[0]));
                // The fourth line, the text step's row, must contain the text. Only the two text
                // mappings in MapColumns can put it there.
                Assert.Contains("Deburr all edges", lines[3]);

                string template = Path.Combine(setup.Folder, "template.xlsx");
                // The template holds two empty sheets, Report and then TESTPLAN. The export result
                // is read from TESTPLAN by name.
                CreateWorkbook(template);
                string xlsx = Path.Combine(setup.Folder, "plan.xlsx");
                Assert.True(Export(setup, project, types.First(t => t.Extension == ".xlsx"), xlsx, template));
                using (SpreadsheetDocument book = SpreadsheetDocument.Open(xlsx, false))
                {
                    Sheet sheet = book.WorkbookPart.Workbook.Sheets.Elements<Sheet>().Single(s => s.Name == "TESTPLAN");
                    // Rows are keyed by their 1-based RowIndex. The Cell helper takes the col-th
                    // cell element of a row, which is column col only while the row has no gaps.
                    var rows = ((WorksheetPart)book.WorkbookPart.GetPartById(sheet.Id)).Worksheet.Descendants<Row>().ToDictionary(r => (int)r.RowIndex.Value);
                    string Cell(int row, int col) => CellText(book, rows[row].Elements<Cell>().ElementAt(col - 1));
                    Assert.Equal("Number", Cell(1, 1));
                    Assert.Equal("1", Cell(2, 1));
                    Assert.Equal("25", Cell(2, 2));
                    // The parameter block starts at row 5002, below the step rows, with the name
                    // in column 1 and the value in column 2. In the XLSX the value carries a
                    // leading apostrophe.
                    Assert.Equal("Drawing", Cell(5002, 1));
                    Assert.Equal("'D-4711", Cell(5002, 2));
                }

                // A hole without a thread: its thread group yields no value, and the XML and
                // JALNENOR exports still end with one entry for its drill point angle.
                var hole = new TestStepHole { Number = 4 };
                hole.DrillPointAngle.Value = 118;
                project.TestSteps.Add(hole);
                // The hole gets the Number-column id in column 0 and a hole-only value in column
                // 1. These mappings are what the XML export below lists for it.
                setup.Export.GetMappingByValue(CommonSetup.Value(EnumTestStepType.Hole, "49860778-5931-4C48-84A4-FE13882E3152")).Column = setup.Export.Columns[0];
                setup.Export.GetMappingByValue(CommonSetup.Value(EnumTestStepType.Hole, "C8BEE98C-7698-4C88-BB2F-1A5EA839F39A")).Column = setup.Export.Columns[1];
                string xml = Path.Combine(setup.Folder, "plan.xml");
                Assert.True(Export(setup, project, types.First(t => t.Extension == ".xml"), xml));
                XDocument document = XDocument.Load(xml);
                // The XML keeps the parameter value without the apostrophe the XLSX adds.
                Assert.Equal("D-4711", document.Descendants("Parameter").Single().Element("Value").Value);
                // Step 4 appears only as 4.1, once.
                Assert.Equal(new[] { "1", "2", "3", "4.1" }, document.Root.Element("TestSteps").Elements().Select(e => e.Element("Number").Value));

                // Each JALNENOR mapping gets one or more characteristic fields picked by key.
                // Single throws if a key is missing from CharacteristicValues or listed twice.
                setup.Jalnenor.GetMappingByValue(CommonSetup.Value(EnumTestStepType.Dimension, "49860778-5931-4C48-84A4-FE13882E3152")).JALNENORValues.Add(ValueInfo.CharacteristicValues.Single(v => v.Key == "K2001"));
                // One step value feeds two fields: the nominal value as text (K2091) and as number (K2101).
                setup.Jalnenor.GetMappingByValue(CommonSetup.Value(EnumTestStepType.Dimension, "C41209CE-B261-48AE-896F-1C8EB2F47378")).JALNENORValues.AddRange(ValueInfo.CharacteristicValues.Where(v => v.Key == "K2091" || v.Key == "K2101"));
                // A third dimension value, one not used by the column export, feeds K2002.
                setup.Jalnenor.GetMappingByValue(CommonSetup.Value(EnumTestStepType.Dimension, "956D3DAF-59AD-4DBA-8AED-328DF18ED785")).JALNENORValues.Add(ValueInfo.CharacteristicValues.Single(v => v.Key == "K2002"));
                setup.Jalnenor.GetMappingByValue(CommonSetup.Value(EnumTestStepType.Hole, "49860778-5931-4C48-84A4-FE13882E3152")).JALNENORValues.Add(ValueInfo.CharacteristicValues.Single(v => v.Key == "K2001"));
                setup.Jalnenor.GetMappingByValue(CommonSetup.Value(EnumTestStepType.Hole, "C8BEE98C-7698-4C88-BB2F-1A5EA839F39A")).JALNENORValues.Add(ValueInfo.CharacteristicValues.Single(v => v.Key == "K2002"));
                string jalnenor = Path.Combine(setup.Folder, "plan.jalnenor");
                Assert.True(Export(setup, project, types.First(t => t.Extension == ".jalnenor"), jalnenor));
                // The dimension's fields carry /1 and the hole's carry /2. The chamfer and text
                // steps, which have no JALNENOR mappings, take no number in between.
                string[] kLines = File.ReadAllLines(jalnenor);
                Assert.Contains("K2001/1 1", kLines);
                Assert.Contains("K2101/1 25", kLines);
                // The same nominal 25 is written as 25.000 under K2091 and as 25 under K2101.
                Assert.Contains("K2091/1 25.000", kLines);
                Assert.Contains("K2001/2 4.1", kLines);
            }
        }

        /// <summary>
        /// With DeviationType ISO and fit H7, the deviations come from the fit tables and not from
        /// LowerDeviation or UpperDeviation. For 25 they are 0 and +0.021, compared to 6 decimals.
        /// </summary>
        [Fact]
        public void IsoFitFillsLowerAndUpperDeviationThroughTheStandards()
        {
            var dimension = new TestStepDimension();
            dimension.NominalValue.Value = 25;
            dimension.NominalValue.Deviation.DeviationType = EnumDeviationType.ISO;
            dimension.NominalValue.Deviation.ISODeviation = "H7";
            DimensionClassInfo length = DimensionClassInfo.GetByType(EnumDimensionClass.Length);

            // The last argument is the tolerance class. An ISO fit needs none, so null is passed.
            Assert.Equal(0.0, Deviation.GetDeviationValueNative(dimension, dimension.NominalValue, "LowerDeviation", length, null).Value, 6);
            Assert.Equal(0.021, Deviation.GetDeviationValueNative(dimension, dimension.NominalValue, "UpperDeviation", length, null).Value, 6);
        }

        [Fact]
        public void CommonToleranceClassFillsAnUntoleracedDimension()
        {
            Unit mm = UnitHandler.Instance.GetUnitByIdentifier("mm");
            var set = new SetDefinition(1, "ISO 2768-m", DimensionClassInfo.GetByType(EnumDimensionClass.Length), mm, SetDefinitionTypeInfo.GetByType(EnumSetDefinitionType.TableBased), false);
            // Two table rows, 6 to 30 with ±0.2 and 30 to 120 with ±0.3.
            set.TableRows.Add(new TableRowDefinition { MinValue = 6, MaxValue = 30, LowerDeviation = -0.2, UpperDeviation = 0.2 });
            set.TableRows.Add(new TableRowDefinition { MinValue = 30, MaxValue = 120, LowerDeviation = -0.3, UpperDeviation = 0.3 });
            var toleranceClass = new ClassDefinition(1, "m", false);
            toleranceClass.Sets.Add(set);
            var dimension = new TestStepDimension();
            dimension.NominalValue.Value = 40;
            dimension.NominalValue.Unit = mm;
            DimensionClassInfo length = DimensionClassInfo.GetByType(EnumDimensionClass.Length);

            // 40 mm falls into the 30 to 120 row, so ±0.3. The 6 to 30 row would have given ±0.2.
            Assert.Equal(-0.3, Deviation.GetDeviationValueNative(dimension, dimension.NominalValue, "LowerDeviation", length, toleranceClass).Value, 6);
            Assert.Equal(0.3, Deviation.GetDeviationValueNative(dimension, dimension.NominalValue, "UpperDeviation", length, toleranceClass).Value, 6);
            // Without a class, a dimension that has no deviation of its own gets no upper
            // deviation at all: null, not 0.
            Assert.Null(Deviation.GetDeviationValueNative(dimension, dimension.NominalValue, "UpperDeviation", length, null));

            // An inch reference value picks its row by its length in mm, converted once.
            Unit inch = UnitHandler.Instance.GetUnitByIdentifier("in");
            var inchDimension = new TestStepDimension();
            inchDimension.NominalValue.Value = 1;
            inchDimension.NominalValue.Unit = inch;
            inchDimension.NominalValue.Deviation.ReferenceValue = 2;
            inchDimension.NominalValue.Deviation.ReferenceUnit = inch;
            // The reference value of 2 in is 50.8 mm, which lies in the 30 to 120 row, so +0.3 mm.
            // It is returned in inches as 0.3 / 25.4, about 0.0118. The nominal 1 in (25.4 mm)
            // would have picked the 6 to 30 row.
            Assert.Equal(0.3 / 25.4, Deviation.GetDeviationValueNative(inchDimension, inchDimension.NominalValue, "UpperDeviation", length, toleranceClass).Value, 6);
        }

        [Fact]
        public void CalculationFormulaGivesItsValueAndABadOneAnError()
        {
            using (var setup = new CommonSetup())
            {
                var nominal = new Talratra.Testplan.Common.Calculations.TestValue(CommonSetup.Value(EnumTestStepType.Dimension, "C41209CE-B261-48AE-896F-1C8EB2F47378")) { ValueDouble = 25 };
                var values = new List<Talratra.Testplan.Common.Calculations.TestValue> { nominal };
                // The formulas refer to the value by its CalculationShortName, so the test holds
                // whatever that name is.
                string name = nominal.ExportValue.CalculationShortName;

                var expression = Talratra.Testplan.Common.Calculations.CalculationSolver.CreateExpression(name + " * 2 + 1", values);
                // 25 * 2 + 1 = 51.
                Assert.Equal(51.0, Convert.ToDouble(expression.Evaluate()));
                // An unclosed bracket gives an expression that reports errors instead of throwing
                // from CreateExpression.
                Assert.True(Talratra.Testplan.Common.Calculations.CalculationSolver.CreateExpression(name + " * (2 +", values).HasErrors());

                // A value edited in the calculation's grid is saved back into its test value.
                var grid = new DevExpress.XtraVerticalGrid.VGridControl();
                var row = new Talratra.Testplan.Common.Calculations.UI.TestValueEditorRow(nominal, grid);
                grid.Rows.Add(row);
                // Walks all child controls recursively, each parent ahead of its descendants, to
                // find the one SpinEdit the editor row placed in the grid. Single fails if there
                // is none or more than one.
                IEnumerable<System.Windows.Forms.Control> All(System.Windows.Forms.Control c) => c.Controls.Cast<System.Windows.Forms.Control>().SelectMany(x => All(x).Prepend(x));
                // 30m is a decimal, the type of the SpinEdit's Value. Save writes it back into the
                // test value as the double 30.
                All(grid).OfType<DevExpress.XtraEditors.SpinEdit>().Single().Value = 30m;
                row.Save();
                Assert.Equal(30.0, nominal.ValueDouble);

                // A calculation on a step's check property sees the box's state.
                var check = new Talratra.Testplan.Common.CustomProperties.PropertyDefinition { Id = Guid.NewGuid(), DisplayName = "Inspected", CalculationName = "inspected", PropertyType = Talratra.Testplan.Common.CustomProperties.EnumPropertyType.Check };
                setup.Properties.CommonPropertyDefinitions.Add(check);
                // The formula refers to the check property by its CalculationName in braces and
                // yields 'done' when the box is ticked, 'open' otherwise.
                setup.Calculations.Calculations.Add(new Talratra.Testplan.Common.Calculations.Settings.CalculationDefinition { Id = Guid.NewGuid(), Name = "State", ResultType = Talratra.Testplan.Common.Calculations.Settings.EnumResultType.Text, ExportType = ExportTypeInfo.TypeList.First(t => t.TestStepType == EnumTestStepType.Dimension), Formula = "if({inspected}, 'done', 'open')" });
                // Run after the property and the calculation are added, so that the rebuilt
                // Dimension type has a value named State.
                ExportTypeInfo.ResetTypeList();
                var dimension = new TestStepDimension { Number = 1 };
                dimension.NominalValue.Value = 25;
                dimension.PropertyValues.Add(new TestStepProperty(check) { ValueBoolean = true });
                var project = new Project();
                project.TestSteps.Add(dimension);
                // The mapping is built directly instead of through setup.Export. The State value
                // sits in a column at Position 0, which is why the first cell of the single row is
                // read.
                var mapping = new Talratra.Testplan.Common.Export.Settings.MappingDefinition(ExportTypeInfo.TypeList.First(t => t.TestStepType == EnumTestStepType.Dimension).Values.Single(v => v.DisplayName == "State")) { Column = new ColumnDefinition { Name = "State", Position = 0 } };
                Assert.Equal("done", project.GetTestStepData(new List<Talratra.Testplan.Common.Export.Settings.MappingDefinition> { mapping }, 1, null, false).Single()[0]);
            }
        }

        [Fact]
        public void CheckingAFolderForWriteRightsLeavesItsFilesAlone()
        {
            using (var setup = new CommonSetup())
            {
                var file = Path.Combine(setup.Folder, "Test.txt");
                // A file named Test.txt is already in the folder. The write check must neither
                // change it nor leave any other file whose name starts with Test.
                File.WriteAllText(file, "kept");
                var input = new Talratra.Testplan.Common.Options.UI.uctButtonEditValidate();
                input.Init(setup.Folder);
                Assert.True(input.ValidateData());
                Assert.Equal("kept", File.ReadAllText(file));
                Assert.Equal(new[] { file }, Directory.GetFiles(setup.Folder, "Test*"));
            }
        }

        [Fact]
        public void SettingsWrittenByTheirHandlersReadBackEqual()
        {
            using (var setup = new CommonSetup())
            {
                var column = new ColumnDefinition { Name = "Nominal", Position = 0 };
                setup.Export.Columns.Add(column);
                setup.Export.GetMappingByValue(CommonSetup.Value(EnumTestStepType.Dimension, "C41209CE-B261-48AE-896F-1C8EB2F47378")).Column = column;
                setup.Export.Save();
                // A second handler on the same folder reads what Save wrote. Options without file
                // types are enough for the columns and mappings to come back.
                var export = new ExportSettingsHandler(setup.Folder, setup.Folder, new CustomExportOptions());
                Assert.Equal("Nominal", export.Columns.Single().Name);
                // Compared by column Id, because the column read back is a new object.
                Assert.Equal(column.Id, export.Mappings.Single(m => m.Column != null).Column.Id);

                var tables = new Talratra.Testplan.Common.Tables.Settings.SettingsHandler(setup.Folder, setup.Folder, true);
                var table = new Talratra.Testplan.Common.Tables.Settings.TableDefinitionInfo("T1", "Inspection") { Title = "Inspection plan" };
                table.Columns.Add(new Talratra.Testplan.Common.Tables.Settings.ColumnDefinitionInfo { Id = "C1", Name = "No.", Width = 12, Rank = 0, ValueLine1 = "{no}" });
                tables.TableDefinitionList.Add(table);
                tables.Save();
                var readTable = new Talratra.Testplan.Common.Tables.Settings.SettingsHandler(setup.Folder, setup.Folder, true).TableDefinitionList.Single();
                Assert.Equal(new object[] { "T1", "Inspection", "Inspection plan" }, new object[] { readTable.TableID, readTable.DisplayName, readTable.Title });
                // Width 12 comes back as the double 12.0. The object arrays are compared item by
                // item.
                Assert.Equal(new object[] { "C1", "No.", 12.0, "{no}" }, readTable.Columns.Select(c => new object[] { c.Id, c.Name, c.Width, c.ValueLine1 }).Single());

                var symbol = new SymbolDefinition { Id = "S1", DisplayName = "Circle", Radius = 2.5, SymbolType = Talratra.Testplan.Common.TestplanTypes.Settings.SymbolTypeInfo.GetByType(Talratra.Testplan.Common.TestplanTypes.Settings.EnumSymbolType.Circle) };
                var fallback = new TestplanType { DisplayName = "Default", Layer = "TESTPLAN", SymbolDefinition = symbol };
                var types = new Talratra.Testplan.Common.TestplanTypes.Settings.SettingsHandler(setup.Folder, fallback, setup.Tolerances, setup.Properties);
                // GetNextTestplanTypeKey supplies the key of the added type. The handler reading
                // it back must list the same types in the same order, compared as joined strings
                // of key, name, layer and symbol id.
                types.TestplanTypes.Add(new TestplanType { Key = types.GetNextTestplanTypeKey(), DisplayName = "Incoming", Layer = "IN", SymbolDefinition = symbol });
                types.Save();
                var read = new Talratra.Testplan.Common.TestplanTypes.Settings.SettingsHandler(setup.Folder, fallback, setup.Tolerances, setup.Properties);
                Assert.Equal(types.TestplanTypes.Select(t => t.Key + t.DisplayName + t.Layer + t.SymbolDefinition.Id), read.TestplanTypes.Select(t => t.Key + t.DisplayName + t.Layer + t.SymbolDefinition.Id));
                // S1 is read back as one symbol, with its radius 2.5.
                Assert.Equal(2.5, read.Symbols.Single().Radius);
            }
        }

        [Fact]
        public void ASettingSavedEmptyAndThenSetKeepsOneRow()
        {
            using (var setup = new CommonSetup())
            {
                var settings = new Talratra.Testplan.Common.Settings.SettingsHandler(setup.Folder);
                // Sets null, a value, null, then another value in turn. The file must keep exactly
                // one row for the name, holding the last value.
                foreach (string value in new[] { null, "ISO 2768-m", null, "ISO 2768-f" }) settings.SetCustomStringValue("TableToleranceClass", value);

                XElement file = XElement.Load(Path.Combine(setup.Folder, "CustomApplication.settings"));
                // Rows and their Name and Value elements are looked up in the namespace of the
                // file's root element.
                XNamespace store = file.Name.Namespace;
                Assert.Equal(new[] { "ISO 2768-f" }, file.Elements().Where(r => (string)r.Element(store + "Name") == "TableToleranceClass").Select(r => (string)r.Element(store + "Value")));
            }
        }

        [Fact]
        public void HandlersSeedFromTheShippedDefaultFiles()
        {
            using (var setup = new CommonSetup())
            {
                // The shipped default files are read from the test's base directory.
                string shipped = AppDomain.CurrentDomain.BaseDirectory;
                var tolerances = new Talratra.Testplan.Common.CommonTolerances.Settings.SettingsHandler(setup.Folder, shipped, setup.Properties);
                ClassDefinition medium = tolerances.CommonToleranceClasses.Single(c => c.Name == "ISO 2768-m");
                var dimension = new TestStepDimension();
                dimension.NominalValue.Value = 50;
                dimension.NominalValue.Unit = UnitHandler.Instance.GetUnitByIdentifier("mm");
                // The shipped class ISO 2768-m gives 50 mm an upper deviation of 0.3.
                Assert.Equal(0.3, Deviation.GetDeviationValueNative(dimension, dimension.NominalValue, "UpperDeviation", DimensionClassInfo.GetByType(EnumDimensionClass.Length), medium).Value, 6);

                var tables = new Talratra.Testplan.Common.Tables.Settings.SettingsHandler(setup.Folder, shipped, true);
                tables.ReloadSettings();
                Assert.Equal("Test plan", tables.TableDefinitionList.Single().DisplayName);
                // setup.Export reads only from the temporary folder and was cleared in
                // CommonSetup. So the shipped Export.Settings.xml is copied there under the name
                // Export.settings and reloaded.
                File.Copy(Path.Combine(shipped, "Export.Settings.xml"), Path.Combine(setup.Folder, "Export.settings"), true);
                setup.Export.ReloadSettings();
                Assert.Equal("Number", setup.Export.Columns.OrderBy(c => c.Position).First().Name);
                Assert.Contains(setup.Export.Mappings, m => m.Column != null && m.Value.TypeInfo.TestStepType == EnumTestStepType.Dimension);
            }
        }

        [Fact]
        public void EditDialogSavesTheChangedTextOfAStep()
        {
            using (var setup = new CommonSetup())
            {
                Project project = NewProject();
                TestStepBase step = project.TestSteps.OfType<TestStepDimension>().Single();
                var symbol = new SymbolDefinition { Id = "S1", DisplayName = "Circle", SymbolType = Talratra.Testplan.Common.TestplanTypes.Settings.SymbolTypeInfo.GetByType(Talratra.Testplan.Common.TestplanTypes.Settings.EnumSymbolType.Circle) };
                var dialog = new Talratra.Testplan.Common.TestStep.UI.frmEditTestStep(new Talratra.Testplan.Common.TestStep.UI.TestStepEditSettings(), new Talratra.Testplan.Common.Forms.Settings.SettingsHandler(setup.Folder));
                dialog.DisplayData(step, step.Copy(), false, project, project.TestSteps, symbol, new List<SymbolDefinition> { symbol });
                // ShowDialog blocks the test thread in the dialog's message loop. A WinForms timer
                // ticks on that same thread 200 ms later and drives the controls; it stops at once
                // so it acts only once.
                var timer = new System.Windows.Forms.Timer { Interval = 200 };
                Exception clearingTheNumber = null;
                bool savesWithoutNumber = true;
                timer.Tick += (s, e) =>
                {
                    timer.Stop();
                    var save = (System.Windows.Forms.Button)dialog.Controls.Find("btnSave", true).Single();
                    var number = dialog.Controls.Find("txtNumber", true).Single();
                    // Record.Exception catches anything thrown by clearing the number, so it does
                    // not escape the Tick handler. The test asserts afterwards that nothing was
                    // thrown.
                    clearingTheNumber = Record.Exception(() => number.Text = "");
                    // With the number empty, Save is expected to be disabled.
                    savesWithoutNumber = save.Enabled;
                    // The number is restored so that the save can go through.
                    number.Text = step.Number.ToString();
                    dialog.Controls.Find("txtText", true).Single().Text = "Bore";
                    // The click is expected to close the dialog with OK, which ends ShowDialog.
                    save.PerformClick();
                };
                timer.Start();

                Assert.Equal(System.Windows.Forms.DialogResult.OK, dialog.ShowDialog());
                Assert.Null(clearingTheNumber);
                Assert.False(savesWithoutNumber);
                // The change is expected on step itself, not on the copy handed to DisplayData.
                // The nominal 25 is expected to stay unchanged.
                Assert.Equal("Bore", step.Text);
                Assert.Equal(25.0, ((TestStepDimension)step).NominalValue.Value);
            }
        }

        [Fact]
        public void NumberValidatorReportsADuplicateStepNumber()
        {
            Project project = NewProject();
            // TestSteps[0] is the text step, number 3, now moved to page 2.
            project.TestSteps[0].Page = 2;

            // 2 belongs to the chamfer, so it is rejected. 4 is used by no step.
            Assert.False(project.ValidateNumber(2));
            Assert.True(project.ValidateNumber(4));
            // The only step numbered 3 is on page 2. So 3 counts as free with 1 as second argument
            // and as taken with 2.
            Assert.True(project.ValidateNumber(3, 1));
            Assert.False(project.ValidateNumber(3, 2));
            // One above the highest number, 3.
            Assert.Equal(4, project.GetNextTestStepNumber(-1));
        }

        [Fact]
        public void ProjectFactoryWritesAProjectAndReadsItBack()
        {
            using (var setup = new CommonSetup())
            {
                setup.ProjectSettings.ParameterDefinitions.Add(new ParameterDefinition("DRAWING") { DisplayName = "Drawing", ParameterType = EnumParameterType.Text, SourceType = SourceTypeInfo.GetByKey(-1), DefaultValue = "" });
                var symbol = new SymbolDefinition { Id = "S1", SymbolType = Talratra.Testplan.Common.TestplanTypes.Settings.SymbolTypeInfo.GetByType(Talratra.Testplan.Common.TestplanTypes.Settings.EnumSymbolType.Circle) };
                var types = new Talratra.Testplan.Common.TestplanTypes.Settings.SettingsHandler(setup.Folder, new TestplanType { DisplayName = "Default", Layer = "L", SymbolDefinition = symbol }, setup.Tolerances, setup.Properties);
                var factory = new ProjectFactory(setup.ProjectSettings, setup.Properties, types);
                Project project = NewProject();
                // TestSteps[0] is the text step and TestSteps[2] the dimension, so the text step
                // gets a relation to the dimension.
                project.TestSteps[0].Relations.Add(new Relation { TestStep = project.TestSteps[2], Order = 0 });
                ((TestStepDimension)project.TestSteps[2]).NominalValue.Deviation.UpperDeviation = null;

                var stream = new MemoryStream();
                // Saved into memory and loaded from a new stream over its bytes. The load
                // therefore starts at position 0 and shares no stream with the save.
                factory.SaveProject(project, stream);
                Project read = factory.LoadProject(new MemoryStream(stream.ToArray()));

                var dimension = read.TestSteps.OfType<TestStepDimension>().Single();
                Assert.Equal(25.0, dimension.NominalValue.Value);
                Assert.Equal(-0.1, dimension.NominalValue.Deviation.LowerDeviation);
                // The upper deviation set to null comes back null, not 0.
                Assert.Null(dimension.NominalValue.Deviation.UpperDeviation);
                Assert.Equal("mm", dimension.NominalValue.Unit.Identifier);
                Assert.Equal(0.5, read.TestSteps.OfType<TestStepChamfer>().Single().Distance.Value);
                // The relation must point at the loaded dimension object itself, not at a separate
                // copy.
                Assert.Same(dimension, read.TestSteps.OfType<TestStepText>().Single().Relations.Single().TestStep);
                Assert.Equal("D-4711", read.Parameters.Single().Value);
            }
        }

        /// <summary>
        /// A minimal workbook with two empty sheets, Report then TESTPLAN, with SheetIds 1 and 2:
        /// the sheet count before the append plus one. Disposing the document at the end of the
        /// using block saves and closes the file.
        /// </summary>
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

        /// <summary>
        /// Gives a cell's text whichever way it is stored. A shared string is looked up by its
        /// index in the shared string table; otherwise the inline string text is used, then the raw
        /// CellValue text. The result is null when the cell has none of these.
        /// </summary>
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
