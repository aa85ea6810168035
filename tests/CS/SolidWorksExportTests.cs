using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.XtraEditors;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Export.Settings.JALNENOR;
using Talratra.Testplan.Common.JALNENOR;
using Talratra.Testplan.Common.Export.UI;
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.SolidWorks;
using Xunit;

namespace Talratra.Tests
{
    /// <summary>
    /// The export of the SolidWorks add-in (J-S15) from its host start: the add-in connected to the stand-in (unlicensed),
    /// a drawing of its own stamped by the automatic stamp command, then the export command with its dialogs answered.
    /// </summary>
    public sealed class SolidWorksExportTests : IDisposable
    {
        private const string DrawingXml = @"<Drawing nextId=""10"" lengthUnit=""swMM"" angularUnit=""swDEGREES"">
  <Sheet name=""Sheet1"" scale=""1:1"" width=""0.42"" height=""0.297"">
    <View name=""Drawing View1"" x=""0.12"" y=""0.17"" scale=""1"" angle=""0"" outline=""0.06 0.11 0.18 0.23"">
      <Dimension id=""e1"" x=""0.12"" y=""0.245"" type=""swLinearDimension"" all=""80"">
        <Value value=""80"" param=""swDimensionParamTypeDoubleLinear"" direction=""1 0 0"" tol=""swTolBILAT"" min=""-0.0001"" max=""0.0002"" />
      </Dimension>
      <Dimension id=""e2"" x=""0.165"" y=""0.2"" type=""swLinearDimension"" all=""25"">
        <Value value=""25"" param=""swDimensionParamTypeDoubleLinear"" direction=""0 1 0"" tol=""swTolSYMMETRIC"" min=""-0.00003"" max=""0.00003"" />
      </Dimension>
    </View>
  </Sheet>
</Drawing>";

        private readonly SolidWorks.Interop.sldworks.SldWorks _application = new SolidWorks.Interop.sldworks.SldWorks();
        private readonly SwAddin _addin = new SwAddin();
        private readonly string _folder = Path.Combine(Path.GetTempPath(), "swexport-" + Guid.NewGuid().ToString("N"));
        private readonly string _drawing;
        private readonly string _installation = Path.GetDirectoryName(typeof(SwAddin).Assembly.Location);
        private readonly List<string> _dialogs = new List<string>();
        private readonly string _configHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME");

        public SolidWorksExportTests()
        {
            Directory.CreateDirectory(_folder);
            // The add-in keeps its settings under the application data folder: a fresh one, seeded from the shipped defaults.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(_folder, "config"));
            _drawing = Path.Combine(_folder, "Plate.swdrw");
            File.WriteAllText(_drawing, DrawingXml);
            Answer(() => _addin.ConnectToSW(_application, 1), null);
            // A project parameter of the drawing, as the options page defines it.
            AddIn.SettingsHandler.ProjectParameterSettingsHandler.ParameterDefinitions.Add(new ParameterDefinition("DRAWINGNO")
                { DisplayName = "Drawing number", ParameterType = EnumParameterType.Text, SourceType = SourceTypeInfo.GetByKey(-1), DefaultValue = "TP-2002", Rank = 1 });
            _application.OpenDoc(_drawing);
            _addin.CommandCreateAutomaticExecute();
        }

        public void Dispose()
        {
            // DisconnectFromSW releases the application as a COM object, which the managed stand-in is not.
            Record.Exception(() => _addin.DisconnectFromSW());
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _configHome);
            Directory.Delete(_folder, true);
        }

        /// <summary>Runs the action while a timer answers each open form: answer returns false to have it closed.</summary>
        private void Answer(Action action, Func<Form, bool> answer)
        {
            using (var timer = new Timer { Interval = 100 })
            {
                timer.Tick += (s, e) =>
                {
                    foreach (var form in Application.OpenForms.Cast<Form>().Where(f => f.Visible).ToList())
                    {
                        _dialogs.Add(form.GetType().Name);
                        bool answered;
                        // A failed answer is listed among the dialogs, and the dialog closed.
                        try { answered = answer?.Invoke(form) ?? false; }
                        catch (Exception failure) { _dialogs.Add(failure.Message); answered = false; }
                        if (_dialogs.Count > 20 || !answered) form.Close();
                    }
                };
                timer.Start();
                action();
            }
        }

        /// <summary>The add-in's application object (internal to the add-in).</summary>
        private AddInApplication AddIn => (AddInApplication)typeof(SwAddin).GetProperty("AddInApplication", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(_addin);

        private static T Find<T>(Form form, string name) where T : System.Windows.Forms.Control => (T)form.Controls.Find(name, true).Single();

        /// <summary>Exports through the command, filling the options dialog; validation results are cancelled.</summary>
        private string Export(string extension, string template = null, bool pdf = false, bool hideWorksheet = false, string toleranceClass = null, bool cancel = false)
        {
            string target = Path.Combine(_folder, "Out" + extension);
            // The template chosen the last time: the dialog offers it for the file type of its extension.
            if (template != null) AddIn.SettingsHandler.ExportSettingsHandler.ExportOptions.DefaultExcelTemplateFile = Path.Combine(_installation, template);
            Answer(() => _addin.CommandExportExecute(), form =>
            {
                if (form is frmValidationResults)
                {
                    Find<Button>(form, "btnCancel").PerformClick();
                    return true;
                }
                if (!(form is frmExportOptions)) return false;
                var fileTypes = Find<ComboBoxEdit>(form, "cmbFileType");
                fileTypes.SelectedItem = fileTypes.Properties.Items.Cast<FileTypeInfo>().Single(t => t.Extension == extension);
                Find<ButtonEdit>(form, "txtTargetFileName").Text = target;
                // The options are set through what a click at their middle reaches: each must be in sight at the dialog's first size.
                ((CheckBox)SolidWorksSession.Reach(form, "chkHideWorksheet")).Checked = hideWorksheet;
                foreach (var name in new[] { "chkCreatePDFTarget", "chkCreatePDFSource", "chkExportAuthorData" })
                    ((CheckBox)SolidWorksSession.Reach(form, name)).Checked = pdf;
                Find<CheckEdit>(form, "chkAddTolerances").Checked = toleranceClass != null;
                var classes = Find<ComboBoxEdit>(form, "cmbCommonTolerances");
                if (toleranceClass != null) classes.SelectedItem = classes.Properties.Items.OfType<ClassDefinition>().Single(c => c.Name == toleranceClass);
                SolidWorksSession.Click(form, cancel ? "btnCancel" : "btnExport");
                return true;
            });
            return target;
        }

        private static string PdfText(string file) => Encoding.GetEncoding(1252).GetString(File.ReadAllBytes(file));

        [Fact]
        public void CsvExportWritesTheStepsWithThePdfsAndTheAuthorData()
        {
            string csv = Export(".csv", pdf: true);

            // Unchanged since stamping, ±0.03 mm (0.00003 m × 1000) included: no validation results.
            Assert.Equal(new[] { "frmExportOptions", "frmExportSuccess" }, _dialogs.Skip(1));
            Assert.Equal(new byte[] { 0xEF, 0xBB, 0xBF }, File.ReadAllBytes(csv).Take(3));
            Assert.Equal(new[]
            {
                "Number;Type;Text;NominalValue;LowerDeviation;UpperDeviation;Unit",
                "1;Dimension;80;80.00;-0.10;0.20;mm",
                "2;Dimension;25;25.00;-0.03;0.03;mm",
            }, File.ReadAllLines(csv, Encoding.UTF8));

            // The output and drawing PDFs show the stamps; the author PDF is written with the stamp layer hidden.
            string stamps = PdfText(Path.Combine(_folder, "Out.pdf"));
            Assert.Contains("Block VDA_Stamp_", stamps);
            Assert.Contains("NUMBER=2", stamps);
            Assert.Equal(stamps, PdfText(Path.Combine(_folder, "Plate.pdf")));
            string author = PdfText(Path.Combine(_folder, "Out_Author.pdf"));
            Assert.Contains("Dimension 80 +0.2/-0.1", author);
            Assert.DoesNotContain("VDA_Stamp_", author);

            XElement project = XElement.Load(Path.Combine(_folder, "Out.tpp"));
            Assert.Equal(Path.Combine(_folder, "Out_Author.pdf"), (string)project.Attribute("DrawingFileName"));
            Assert.Equal(2, project.Elements("TestStep").Count());

            // Exported again while a viewer holds the author PDF open: it is not saved, so the project names no PDF.
            using (File.Open(Path.Combine(_folder, "Out_Author.pdf"), FileMode.Open, FileAccess.Read, FileShare.None))
                Export(".csv", pdf: true);
            Assert.Equal("", (string)XElement.Load(Path.Combine(_folder, "Out.tpp")).Attribute("DrawingFileName"));

            // The chosen options are kept for the next export.
            string options = File.ReadAllText(Path.Combine(AddIn.SettingsHandler.ApplicationDataPath, "Export.options"));
            Assert.Contains("<FileType>.csv</FileType>", options);
            Assert.Contains("<ExportPDF>true</ExportPDF>", options);
        }
    
        [Fact]
        public void ExcelExportFillsTheTemplatesTestplanSheet()
        {
            foreach (string extension in new[] { ".xlsx", ".xlsm" })
            {
                string file = Export(extension, "Testplan" + extension, hideWorksheet: extension == ".xlsx", toleranceClass: "ISO 2768-m");
                using (SpreadsheetDocument book = SpreadsheetDocument.Open(file, false))
                {
                    Assert.Equal(extension == ".xlsm", book.DocumentType == DocumentFormat.OpenXml.SpreadsheetDocumentType.MacroEnabledWorkbook);
                    Sheet sheet = book.WorkbookPart.Workbook.Sheets.Elements<Sheet>().Single(s => s.Name == "Testplan");
                    Assert.Equal(extension == ".xlsx", sheet.State?.Value == SheetStateValues.Hidden);
                    var rows = ((WorksheetPart)book.WorkbookPart.GetPartById(sheet.Id)).Worksheet.Descendants<Row>().ToDictionary(r => (int)r.RowIndex.Value);
                    string[] Row(int row) => rows[row].Elements<Cell>().Select(c => c.DataType?.Value == CellValues.SharedString
                        ? book.WorkbookPart.SharedStringTablePart.SharedStringTable.ElementAt(int.Parse(c.InnerText)).InnerText : c.InnerText).ToArray();
                    Assert.Equal("NominalValue", Row(1)[3]);
                    Assert.Equal(new[] { "1", "Dimension", "80", "80", "-0.1", "0.2", "mm" }, Row(2));
                    Assert.Equal("2", Row(3)[0]);
                    // Metadata below the steps at row 5001 + index: the drawing's file and folder, the tolerance class, then the parameters.
                    Assert.Equal(new[] { "SOURCEFILE", "'Plate.swdrw", "-1", "TEXT" }, Row(5000));
                    Assert.Equal(new[] { "SOURCEPATH", "'" + _folder }, Row(4999).Take(2));
                    Assert.Equal(new[] { "COMMONTOLERANCE", "'ISO 2768-m" }, Row(4998).Take(2));
                    Assert.Equal(new[] { "Drawing number", "'TP-2002" }, Row(5002).Take(2));
                }
            }
        }

        [Fact]
        public void XmlExportWritesTheParametersAndTestSteps()
        {
            XElement plan = XElement.Load(Export(".xml"));

            Assert.Equal("Testplan", plan.Name);
            Assert.Equal("TP-2002", plan.Element("Parameters").Elements("Parameter").Single(p => (string)p.Element("Name") == "Drawing number").Element("Value").Value);
            var steps = plan.Element("TestSteps").Elements("TestStep").ToList();
            Assert.Equal(new[] { "1", "2" }, steps.Select(t => (string)t.Element("Number")));
            Assert.Equal(new[] { "80", "-0.1", "0.2", "mm" }, new[] { "NominalValue", "LowerDeviation", "UpperDeviation", "Unit" }.Select(n => (string)steps[0].Element(n)));
            Assert.Equal("25", (string)steps[1].Element("NominalValue"));
        }

        [Fact]
        public void JalnenorExportWritesTheCharacteristicsAndTheMappedParameter()
        {
            var partNumber = new ParameterMappingDefinition(AddIn.ProjectHandler.GetProject().Parameters.Single().Definition);
            partNumber.JALNENORValues.Add(ValueInfo.DocumentValues.Single(v => v.Key == "K1001"));
            AddIn.SettingsHandler.JALNENORSettingsHandler.ParameterMappings.Add(partNumber);

            string[] lines = File.ReadAllLines(Export(".jalnenor"));

            // The stamped steps have no name, the description (K2002) of the shipped mapping: the warnings are shown, the file is written.
            Assert.Equal(new[] { "frmExportOptions", "frmJalnenorValidationResult", "frmExportSuccess" }, _dialogs.Skip(1));
            Assert.Equal("K0100 2", lines[0]);
            Assert.Contains("K1001 TP-2002", lines);
            Assert.Equal(new[] { "K2001/1 1", "K2101/1 80", "K2112/1 -0.1", "K2113/1 0.2", "K2001/2 2", "K2101/2 25" }, lines.Where(l => l.StartsWith("K2")).Take(6));
            Assert.DoesNotContain(lines, l => l.StartsWith("K2002"));
        }

        [Fact]
        public void CancelInTheOptionsOrAtAChangedDimensionStopsTheExport()
        {
            // Cancelled at the first export, before any file type was chosen.
            Assert.False(File.Exists(Export(".csv", cancel: true)));

            // The stamped drawing saved, then a copy of it with the first dimension changed opened.
            _application.SaveDoc(_application.ActiveDoc);
            string changed = Path.Combine(_folder, "Changed.swdrw");
            File.WriteAllText(changed, File.ReadAllText(_drawing).Replace("value=\"80\"", "value=\"82\""));
            _application.OpenDoc(changed);

            string csv = Export(".csv");

            Assert.Equal(new[] { "frmExportOptions", "frmExportOptions", "frmValidationResults" }, _dialogs.Skip(1));
            Assert.False(File.Exists(csv));
        }
    }
}
