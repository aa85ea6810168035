/*
 * Exports a test plan to a CSV, Excel, XML or JALNENOR file. RunExport gathers options and
 * validation consent through dialogs and reports results in forms, while RunExportSilent uses
 * stored options and only returns true or false. Both pull rows, header, metadata, author bytes
 * and project data from caller-supplied delegates and pass them to ExportData, which dispatches on
 * the file type and then writes author data beside the target. Settings handlers live in static
 * fields that the entry points fill and the private exporters read. The XML and JALNENOR exporters
 * walk each test step's mapping groups and multi-value slots, reading values by reflection, custom
 * properties or calculations.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using DevExpress.XtraEditors;
using SpreadsheetLight;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.Export.Settings;
using Talratra.Testplan.Common.Export.Settings.JALNENOR;
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.Export.Translators;
using Talratra.Testplan.Common.JALNENOR;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Testplan.Common.Export.UI;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.Common.Calculations;

namespace Talratra.Testplan.Common.Export
{
    /// <summary>
    /// All members are static. The only state is the settings handlers below, which each
    /// entry-point call overwrites, so two exports running at the same time would share them.
    /// </summary>
    public class ExportHandler
    {
        /// <summary>
        /// Name of the worksheet that ExportToXlsx writes into and can hide; ExportToXml also uses
        /// it as the name of the XML root element.
        /// </summary>
        private const string EXCEL_WORKSHEET = "Testplan";
        /// <summary>
        /// Set only by RunExport and passed to every dialog. RunExportSilent leaves it as an
        /// earlier RunExport set it, and the silent path opens none of those dialogs.
        /// </summary>
        private static Forms.Settings.SettingsHandler _formSettings;
        /// <summary>
        /// Read by ExportToJalnenor for the parameter mappings and by CreateJalnenorCharacteristics
        /// for the characteristic mappings.
        /// </summary>
        private static Settings.JALNENOR.SettingsHandler _jalnenorExportSettings;
        /// <summary>
        /// Read by the XML test-step writer for its column mappings.
        /// </summary>
        private static Settings.SettingsHandler _exportSettings;
        /// <summary>
        /// Used only by RunExportSilent, which hands it to ToExportOptions when turning stored
        /// settings into options.
        /// </summary>
        private static CommonTolerances.Settings.SettingsHandler _commonToleranceSettings;

        /// <summary>
        /// Returns the rows for the CSV and Excel exporters, one string array per row with one
        /// entry per column. The other file types ignore it, even though it is always called.
        /// </summary>
        public delegate List<string[]> TestStepDataRequestHandler(ExportOptions exportOptions);
        /// <summary>
        /// Supplies the header row. CSV writes it only when ExportHeader is set, while Excel always
        /// writes it to row 1.
        /// </summary>
        public delegate string[] HeaderDataRequestHandler();
        /// <summary>
        /// Supplies the key and value entries that only the Excel export writes, in rows from 5001
        /// onward.
        /// </summary>
        public delegate List<MetaDataInfo> MetaDataRequestHandler(ExportOptions exportOptions);
        /// <summary>
        /// Invoked only when a PDF or a PDF source is requested. Through its ref arguments it
        /// reports back the source and target PDF paths and the path that is later handed to the
        /// author-data callback.
        /// </summary>
        public delegate void CreatePDFRequestHandler(ExportOptions exportOptions, ref string pdfFileSource, ref string pdfFileTarget, ref string pdfFileAuthor);
        /// <summary>
        /// Any result with Valid false opens the validation dialog in RunExport or stops
        /// RunExportSilent.
        /// </summary>
        public delegate List<ValidationResult> ValidationRequestHandler(TestplanType testplanType);
        /// <summary>
        /// Receives the author path produced by the PDF callback, which is empty when no PDF was
        /// requested. A null or empty array means no .tpp file is written.
        /// </summary>
        public delegate byte[] AuthorDataRequestHandler(TestplanType testplanType, string pdfFileName);
        /// <summary>
        /// Called only for the JALNENOR and XML file types, whose exporters read parameters and
        /// test steps from the returned project.
        /// </summary>
        public delegate Project.Project ProjectDataRequestHandler(TestplanType testplanType);

        #region Public methods

        /// <summary>
        /// Interactive export. It shows the options dialog, stores the chosen options and offers
        /// the validation dialog when problems exist. It then creates the PDF through the callback,
        /// gathers the data and exports it. Finally it shows a success form, a per-step error list
        /// or a generic error box. It returns without writing anything when the user cancels either
        /// dialog.
        /// </summary>
        public static void RunExport(ExportOptionsSettings exportOptionsSettings, ISettingsHandler applicationSettingsHandler, TestStepDataRequestHandler dataRequestCallback, 
            HeaderDataRequestHandler headerDataRequestCallback, MetaDataRequestHandler metaDataRequestCallback, CreatePDFRequestHandler createPDFCallback,
            ValidationRequestHandler validationCallback, AuthorDataRequestHandler authorDataRequestCallback, ProjectDataRequestHandler projectDataRequestCallback)
        {
            // Each handler is looked up by name and cast with as, so a missing or differently
            // typed handler leaves the field null rather than throwing here.
            _formSettings = applicationSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler") as Forms.Settings.SettingsHandler;
            _jalnenorExportSettings = applicationSettingsHandler.GetCustomSettingsHandlerByName("JALNENORExportSettingsHandler") as Settings.JALNENOR.SettingsHandler;
            _exportSettings = applicationSettingsHandler.GetCustomSettingsHandlerByName("ExportSettingsHandler") as Settings.SettingsHandler;
            _commonToleranceSettings = applicationSettingsHandler.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler") as CommonTolerances.Settings.SettingsHandler;

            // The form is built with the form settings and initialised with the stored options
            // before it is shown.
            frmExportOptions exportOptionsForm = new frmExportOptions(_formSettings);
            exportOptionsForm.Init(exportOptionsSettings, applicationSettingsHandler);
            
            // Cancel ends the export before any callback runs and before the stored options
            // change.
            if (exportOptionsForm.ShowDialog() == DialogResult.Cancel)
            {
                return;
            }

            ExportOptions exportOptions = exportOptionsForm.ExportOptions;
            // The chosen options are written back to the stored settings straight away. They
            // therefore persist even if the validation dialog is cancelled or the export later
            // fails.
            exportOptionsSettings.Update(exportOptions);
            
            // Validation runs for the selected test plan type; when every result is valid no
            // dialog appears.
            List<ValidationResult> validationResult = validationCallback(exportOptions.TestplanType);
            if (validationResult.Any(r => !r.Valid))
            {
                frmValidationResults frm = new frmValidationResults(_formSettings);
                frm.Init(validationResult);

                // Only Cancel stops the export. Any other dialog result continues it with the
                // invalid entries left in place.
                if (frm.ShowDialog() == DialogResult.Cancel)
                {
                    return;
                }
            }

            // The PDF paths start empty and stay empty unless the PDF callback sets them.
            string pdfFileSource = "";
            string pdfFileTarget = "";
            string pdfFileAuthor = "";
            string pdfFileOpenTarget = "";

            // The PDF callback runs outside the try block below. An exception from it is therefore
            // not turned into an error message here and leaves this method.
            if (exportOptions.CreatePDF || exportOptions.CreatePDFSource)
            {
                createPDFCallback(exportOptions, ref pdfFileSource, ref pdfFileTarget, ref pdfFileAuthor);
            }

            // When both flags are set the source path is assigned last, so the success form is
            // offered the PDF source rather than the PDF target.
            if (exportOptions.CreatePDF)
            {
                pdfFileOpenTarget = pdfFileTarget;
            }
            if (exportOptions.CreatePDFSource)
            {
                pdfFileOpenTarget = pdfFileSource;
            }
            
            try
            {
                // All three data callbacks run for every file type. ExportData then passes rows
                // and header only to CSV and Excel, and metadata only to Excel.
                List<string[]> data = dataRequestCallback(exportOptions);
                string[] header = headerDataRequestCallback();
                List<MetaDataInfo> metadata = metaDataRequestCallback(exportOptions);
                byte[] authorData = null;

                // The author path comes from the PDF callback above, so without a PDF option it is
                // still the empty string.
                if (exportOptions.ExportAuthorData)
                {
                    authorData = authorDataRequestCallback(exportOptions.TestplanType, pdfFileAuthor);
                }

                Project.Project project = null;
                // Project data is only fetched for JALNENOR and XML, which are the only exporters that
                // read it.
                if (exportOptions.FileType.FileType == EnumFileType.Jalnenor || exportOptions.FileType.FileType == EnumFileType.Xml)
                {
                    project = projectDataRequestCallback(exportOptions.TestplanType);
                }

                // A false result ends the export without the success form. Examples are a file
                // type outside the switch in ExportData, or a JALNENOR save whose validation
                // failed.
                if (ExportData(data, header, metadata, authorData, exportOptions, project, false))
                {
                    // ExportToXlsx may by now have replaced TargetFileName with the name carrying
                    // the template's extension, so the success form shows the file actually
                    // written.
                    frmExportSuccess frmExportSuccess = new frmExportSuccess(_formSettings);
                    frmExportSuccess.Init(exportOptions.TargetFileName, pdfFileOpenTarget);
                    frmExportSuccess.ShowDialog();
                }
            }
            catch (ExportException ex)
            {
                // ExportException carries the per-test-step errors that ExportToJalnenor
                // collected, shown as a list instead of one message.
                frmExportErrors frmErrors = new frmExportErrors(_formSettings);
                frmErrors.Init(ex.Errors);
                frmErrors.ShowDialog();
            }
            catch (Exception ex)
            {

                // Every other exception is reported in one box, for example an IO error from the
                // CSV, Excel or XML writers. The {n} placeholder becomes a line break and
                // {INNEREXCEPTION} becomes the exception message.
                XtraMessageBox.Show(Resources.Msg_ExportError.Replace("{n}", Environment.NewLine).Replace("{INNEREXCEPTION}", ex.Message), Resources.Msg_TitleError, MessageBoxButtons.OK,
                    MessageBoxIcon.Error);
            }
     
        }

        /// <summary>
        /// Non-interactive export with the stored options. It returns false when validation reports
        /// a problem, when the chosen exporter returns false, or when an exception is thrown inside
        /// the try block. It returns true only after a successful export.
        /// </summary>
        public static bool RunExportSilent(ExportOptionsSettings exportOptionsSettings, ISettingsHandler applicationSettingsHandler,
            TestStepDataRequestHandler dataRequestCallback, HeaderDataRequestHandler headerDataRequestCallback, MetaDataRequestHandler metaDataRequestCallback,
            CreatePDFRequestHandler createPDFCallback, ValidationRequestHandler validationCallback, AuthorDataRequestHandler authorDataRequestCallback, ProjectDataRequestHandler projectDataRequestCallback)
        {
            // Same handler lookups as RunExport, except the form settings, which no silent step
            // uses.
            _jalnenorExportSettings = applicationSettingsHandler.GetCustomSettingsHandlerByName("JALNENORExportSettingsHandler") as Settings.JALNENOR.SettingsHandler;
            _exportSettings = applicationSettingsHandler.GetCustomSettingsHandlerByName("ExportSettingsHandler") as Settings.SettingsHandler;
            _commonToleranceSettings = applicationSettingsHandler.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler") as CommonTolerances.Settings.SettingsHandler;

            // Options come from the stored settings instead of a dialog; the common tolerance
            // settings are handed over for the conversion.
            ExportOptions exportOptions = exportOptionsSettings.ToExportOptions(_commonToleranceSettings);

            List<ValidationResult> validationResult = validationCallback(exportOptions.TestplanType);
            // There is nobody to ask, so a single invalid result stops the export before the PDF
            // callback runs and before anything is written.
            if (validationResult.Any(r => !r.Valid))
            {
                return false;
            }

            string pdfFileSource = "";
            string pdfFileTarget = "";
            string pdfFileAuthor = "";

            // As in RunExport, this call is outside the try, so its exceptions propagate to the
            // caller rather than producing false.
            if (exportOptions.CreatePDF || exportOptions.CreatePDFSource)
            {
                createPDFCallback(exportOptions, ref pdfFileSource, ref pdfFileTarget, ref pdfFileAuthor);
            }

            try
            {
                // Gathers the data exactly as RunExport does; only the final ExportData call
                // differs, by passing silent as true.
                List<string[]> data = dataRequestCallback(exportOptions);
                string[] header = headerDataRequestCallback();
                List<MetaDataInfo> metadata = metaDataRequestCallback(exportOptions);
                byte[] authorData = null;

                if (exportOptions.ExportAuthorData)
                {
                    authorData = authorDataRequestCallback(exportOptions.TestplanType, pdfFileAuthor);
                }

                Project.Project project = null;
                if (exportOptions.FileType.FileType == EnumFileType.Jalnenor || exportOptions.FileType.FileType == EnumFileType.Xml)
                {
                    project = projectDataRequestCallback(exportOptions.TestplanType);
                }

                // With silent true, the JALNENOR exporter returns true for a save with warnings or
                // failed validation and shows no dialog.
                if (ExportData(data, header, metadata, authorData, exportOptions, project, true))
                {
                    return true;
                }
            }
            catch (Exception)
            {
            }
            // Any exception from the data callbacks or the exporters ends up here as false with no
            // details kept, including an ExportException with per-step errors.
            return false;
        }

        #endregion

        #region Export

        /// <summary>
        /// Dispatches to the exporter for the chosen file type and returns its result, or false for
        /// a type the switch does not list. Author data is written afterwards only when it was
        /// requested and is non-empty. A failed author write turns the overall result to false.
        /// </summary>
        private static bool ExportData(List<string[]> data, string[] header, List<MetaDataInfo> metadata, byte[] authorData, 
            ExportOptions exportOptions, Project.Project project, bool silent)
        {
            bool result = false;


            switch (exportOptions.FileType.FileType)
            {
                case EnumFileType.Csv:
                    result = ExportToCsv(data, header, exportOptions);
                    break;
                case EnumFileType.Excel:
                    result = ExportToXlsx(data, header, metadata, exportOptions);
                    break;
                case EnumFileType.Jalnenor:
                    result = ExportToJalnenor(exportOptions, project, silent);
                    break;
                case EnumFileType.Xml:
                    result = ExportToXml(exportOptions, project, silent);
                    break;
            }
            
            // The option is checked as well as the bytes, since the bytes are only requested when
            // the option is set.
            if (exportOptions.ExportAuthorData && authorData != null && authorData.Length > 0)
            {
                // The && short-circuits, so ExportAuthorData is not called at all when the main
                // export already returned false.
                result = result && ExportAuthorData(authorData, exportOptions);
            }

            return result;
        }

        

        /// <summary>
        /// Writes the author bytes next to the export target with the extension .tpp; for example
        /// the target C:\out\plan.csv gives C:\out\plan.tpp. Any exception while writing is
        /// swallowed and reported only as false.
        /// </summary>
        private static bool ExportAuthorData(byte[] data, ExportOptions exportOptions)
        {
            bool result = false;

            // For Excel the target name already carries the template's extension, which the .tpp
            // name drops anyway, so only the directory and base name matter.
            string fileName = Path.GetFileNameWithoutExtension(exportOptions.TargetFileName) + ".tpp";
            fileName = Path.Combine(Path.GetDirectoryName(exportOptions.TargetFileName), fileName);

            try
            {
                // WriteAllBytes replaces an existing .tpp file of the same name.
                File.WriteAllBytes(fileName, data);
                result = true;
            }
            catch(Exception)
            {
                
            }

            return result;
        }

        /// <summary>
        /// Writes a Testplan XML document with a Parameters section and a TestSteps section, then
        /// saves it to TargetFileName. It always returns true. Exceptions outside the per-step
        /// writer, such as from reading the project or writing the file, propagate to the entry
        /// points.
        /// </summary>
        private static bool ExportToXml(ExportOptions exportOptions, Project.Project project, bool silent)
        {
            // Update class from name to class object.
            exportOptions.UpdateCustomToleranceClass();

            // Create export file.
            StringBuilder output = new StringBuilder();
            // Indentation puts each element on its own line.
            XmlWriterSettings xmlSettings = new XmlWriterSettings
            {
                Indent = true,
                Encoding = Encoding.UTF8
            };
            XmlWriter writer = XmlWriter.Create(output, xmlSettings);
            writer.WriteStartDocument();
            writer.WriteStartElement(EXCEL_WORKSHEET);

            // First fill parameters.
            writer.WriteStartElement("Parameters");
            // Only parameters whose definition has source type key -1 are written; every other
            // parameter is left out of the XML.
            foreach (ProjectParameter parameter in project.Parameters.Where(p => p.Definition.SourceType.Key == -1))
            {
                writer.WriteStartElement("Parameter");

                writer.WriteStartElement("Name");
                writer.WriteValue(parameter.Definition.DisplayName);
                writer.WriteEndElement(); 

                writer.WriteStartElement("Value");
                // A non-null date parameter is unboxed as DateTime and written as a four-digit
                // year, month and day separated by dashes, whatever the current culture. All other
                // values, and null dates, go through SerializeValue.
                if (parameter.Value != null && parameter.Definition.ParameterType == EnumParameterType.Date)
                {
                    writer.WriteValue(((DateTime)parameter.Value).ToString("yyyy-MM-dd"));
                }
                else
                {
                    writer.WriteValue(parameter.SerializeValue());
                }
                
                writer.WriteEndElement();  

                writer.WriteEndElement();
            }
            writer.WriteEndElement();


            // Sorting works on the project's own list, so the project's test steps stay in number
            // order after the export.
            project.TestSteps.Sort(new SortTestStepByNumber());
            writer.WriteStartElement("TestSteps");
            foreach (TestStepBase testStep in project.TestSteps)
            {
                // Each test step may produce zero or more TestStep elements, depending on its
                // mapping groups and its multi-value count.
                WriteTestStepToXml(testStep, writer, exportOptions.ToleranceClass);
            }
            writer.WriteEndElement(); 

           
            // Closes the root element. Flushing and closing the writer completes the text in the
            // StringBuilder before it is written to disk.
            writer.WriteEndElement(); 
            writer.WriteEndDocument();
            writer.Flush();
            writer.Close();

         
            // The XmlWriter was created over a StringBuilder, so the text declares UTF-16 whatever
            // the Encoding setting above says; it is written in that encoding.
            File.WriteAllText(exportOptions.TargetFileName, output.ToString(), Encoding.Unicode);

            return true;
        }

        /// <summary>
        /// Writes the TestStep elements of one test step into the XML output, one per mapping group
        /// and multi-value slot; the counting mirrors CreateJalnenorCharacteristics.
        /// </summary>
        private static void WriteTestStepToXml(TestStepBase testStep, XmlWriter writer, ClassDefinition toleranceClass)
        {
            // Collect all entries for this test step type.
            IEnumerable<IGrouping<ExportTypeInfo, Settings.MappingDefinition>> data = _exportSettings.Mappings.Where(m => m.Value.TypeInfo.TestStepType == testStep.TestStepType && m.Column != null).ToList().GroupBy(m => m.Value.TypeInfo);

            // Mappings without a column are ignored, because the column name becomes the element
            // name. GroupBy is deferred, so Count() and every pass below regroup the materialized
            // list; the groups keep the order in which they first appear.
            int index = 1;
            int characteristicCount = data.Count();
            // Same slot count as the JALNENOR export, e.g. MultiValue 3 with 2 groups gives max 6.
            int max = testStep.MultiValue * characteristicCount;
            // Decides whether step numbers get an index suffix. MultiValue 1 with a single group
            // gives false and the plain number; a second slot or group gives true for every
            // element of this step.
            bool isMultiValue = testStep.MultiValue > 1 || characteristicCount > 1;

            // A do-while runs one full pass even when max is 0, for example with MultiValue 0, so
            // each group can still be written once. The bound is checked only after a whole pass.
            do
            {
                foreach (IGrouping<ExportTypeInfo, Settings.MappingDefinition> mappingsByTestStepType in data)
                {
                    bool skip = false;
                    if (characteristicCount > 0)
                    {
                        // The skip test reads the first mapping's export property from the test
                        // step. Only a NominalValue that exists but has no value, or a value of 0
                        // or less, skips the group. A skipped group is skipped on every pass and
                        // lowers max each time. With MultiValue 2 and groups A and B, B skipped:
                        // max is 4; pass one writes A as 1 and drops max to 3; pass two writes A
                        // as 2 and drops max to 2.
                        Settings.MappingDefinition firstMapping = mappingsByTestStepType.FirstOrDefault();

                        // ReSharper disable once PossibleNullReferenceException
                        if (firstMapping.Value.TypeInfo.ExportProperty != null && firstMapping.Value.TypeInfo.ExportProperty.PropertyType == typeof(NominalValue))
                        {
                            NominalValue value = firstMapping.Value.TypeInfo.ExportProperty.GetValue(testStep) as NominalValue;
                            if (value != null && (!value.Value.HasValue || value.Value <= 0))
                            {
                                max = max - 1;
                                skip = true;
                            }

                        }
                    }

                    if (!skip)
                    {
                        // The running index, not the pass number, is handed on as the slot, so the
                        // counting runs across groups. Two groups with MultiValue 2 write suffixes
                        // .1 and .2 in the first pass and .3 and .4 in the second.
                        if (WriteTestStepToXml(testStep, index, isMultiValue, toleranceClass, mappingsByTestStepType.ToList(), writer))
                        {
                            index++;
                        }
                        else
                        {
                            // A group that writes nothing lowers max by one, as a skipped group
                            // does, so the loop bound stays reachable.
                            max = max - 1;
                        }
                    }
                }
            } while (index <= max);
        }

        /// <summary>
        /// Writes one TestStep element holding one child element, named after the mapping's column,
        /// for each mapping that yields a value. Returns true once any mapping produced a non-null
        /// raw value, even if its translator then returned null or writing it failed. Returns false
        /// when nothing was found, which makes the caller lower its bound.
        /// </summary>
        private static bool WriteTestStepToXml(TestStepBase testStep, int currentMultiValue, bool isMultiValue, ClassDefinition toleranceClass,  List<Settings.MappingDefinition> mappings, XmlWriter writer)
        {
            bool result = false;

            object preResult = null;

            // Translators of non-calculation mappings receive the first type info for the step
            // type; calculation inputs pass their own TypeInfo instead.
            ExportTypeInfo exportTypeInfo = ExportTypeInfo.TypeList.FirstOrDefault(t => t.TestStepType == testStep.TestStepType);
            // The TestStep element is opened on the first value actually written, so a slot with
            // no values leaves no empty element.
            bool testStepWritten = false;

            try
            {
                foreach (Settings.MappingDefinition mapping in mappings)
                {
                    object childValue = null;
                    string childName = "";
                    PropertyInfo lastChild = null;
                    TranslatorBase translator = null;
                    // preResult is reset for every mapping, so a value from the previous column is
                    // never written again under this one.
                    preResult = null;

                    switch (mapping.Value.ValueType)
                    {
                        case EnumExportValueType.Property:
                            ExportValueProperty propertyExportValue = mapping.Value as ExportValueProperty;

                            TestStepProperty property = null;

                            // A property in the mapping's group is preferred. Without a group id,
                            // or when none matches, the first property with the same definition in
                            // any group is used. When none exists, continue skips this mapping.
                            if (propertyExportValue.TypeInfo.PropertyGroupId != Guid.Empty)
                            {
                                property = testStep.PropertyValues.FirstOrDefault(p =>
                                    p.Definition == propertyExportValue.PropertyDefinition &&
                                    p.GroupId == propertyExportValue.TypeInfo.PropertyGroupId);
                            }
                            if (property == null)
                            {
                                property = testStep.PropertyValues.FirstOrDefault(p =>
                                    p.Definition == propertyExportValue.PropertyDefinition);
                            }
                            if (property == null)
                            {
                                continue;
                            }

                            // Only a value that is set becomes preResult, so an empty property
                            // writes no element. Boxing a nullable that has a value yields the
                            // plain double or int, which the double check before writing relies
                            // on.
                            switch (propertyExportValue.PropertyDefinition.PropertyType)
                            {
                                case CustomProperties.EnumPropertyType.Check:
                                    if (property.ValueBoolean.HasValue)
                                    {
                                        preResult = property.ValueBoolean.Value;
                                    }
                                    break;
                                case CustomProperties.EnumPropertyType.Float:
                                    if (property.ValueDouble.HasValue)
                                    {
                                        preResult = property.ValueDouble;
                                    }
                                    break;
                                case CustomProperties.EnumPropertyType.Integer:
                                    if (property.ValueInteger.HasValue)
                                    {
                                        preResult = property.ValueInteger;
                                    }
                                    break;
                                case CustomProperties.EnumPropertyType.List:
                                    if (property.ValueList != null && !property.ValueList.IsUndefinedValue)
                                    {
                                        preResult = property.ValueList;
                                    }
                                    break;
                                case CustomProperties.EnumPropertyType.Text:
                                    if (!string.IsNullOrEmpty(property.ValueText))
                                    {
                                        preResult = property.ValueText;
                                    }
                                    break;
                            }
                            break;
                        case EnumExportValueType.TestStep:
                            ExportValueTestStep exportValue = mapping.Value as ExportValueTestStep;
                            // The value is read by reflection from the test step, then optionally
                            // from a child and a grandchild property. childName ends as the name
                            // of the deepest property read and is passed to the translator.
                            translator = exportValue.Translator;

                            lastChild = exportValue.ChildProperty;

                            preResult = exportValue.ValueProperty.GetValue(testStep, null);

                            if (preResult != null && exportValue.ChildProperty != null)
                            {
                                childName = exportValue.ChildProperty.Name;
                                childValue = exportValue.ChildProperty.GetValue(preResult, null);
                            }
                            if (childValue != null && exportValue.NextChildProperty != null)
                            {
                                childName = exportValue.NextChildProperty.Name;
                                childValue = exportValue.NextChildProperty.GetValue(childValue, null);
                            }
                            // Number values become text, with the running index appended when the
                            // step has several slots or groups; for example number 7 in slot 3
                            // becomes 7.3.
                            if (exportValue.IsNumber)
                            {
                                if (isMultiValue)
                                {
                                    preResult = preResult.ToString() + "." + currentMultiValue;
                                }
                                else
                                {
                                    preResult = preResult.ToString();
                                }
                            }
                            break;
                        case EnumExportValueType.Calculation:
                            ExportValueCalculation calcExportValue = mapping.Value as ExportValueCalculation;

                            // The formula's parameter names are resolved against the type info's
                            // values by CalculationShortName, ignoring case. Each name is
                            // collected only once, so Nom and NOM give a single input.
                            List<string> calcParameters = CalculationSolver.GetParametersFromFormula(calcExportValue.Calculation.Formula);

                            List<Calculations.TestValue> calcValues = new List<Calculations.TestValue>();
                            foreach (string valueName in calcParameters)
                            {
                                if (!calcValues.Any(v => string.Equals(v.ExportValue.CalculationShortName, valueName, StringComparison.OrdinalIgnoreCase)))
                                {
                                    object valueResult = null;
                                    ExportValueBase exportValueBase = calcExportValue.TypeInfo.Values.FirstOrDefault(v => string.Equals(valueName, v.CalculationShortName, StringComparison.OrdinalIgnoreCase));
                                    Calculations.TestValue calcTestValue = new Calculations.TestValue(exportValueBase);

                                    switch (exportValueBase.ValueType)
                                    {
                                        case EnumExportValueType.TestStep:
                                            ExportValueTestStep testStepCalcExportValue = exportValueBase as ExportValueTestStep;
                                            valueResult = testStepCalcExportValue.ValueProperty.GetValue(testStep, null);

                                            if (valueResult != null && testStepCalcExportValue.ChildProperty != null)
                                            {
                                                childName = testStepCalcExportValue.ChildProperty.Name;
                                                childValue = testStepCalcExportValue.ChildProperty.GetValue(valueResult, null);
                                            }
                                            if (childValue != null && testStepCalcExportValue.NextChildProperty != null)
                                            {
                                                childName = testStepCalcExportValue.NextChildProperty.Name;
                                                childValue = testStepCalcExportValue.NextChildProperty.GetValue(childValue, null);
                                            }
                                            if (testStepCalcExportValue.IsNumber)
                                            {
                                                if (isMultiValue)
                                                {
                                                    valueResult = valueResult.ToString() + "." + currentMultiValue;
                                                }
                                                else
                                                {
                                                    valueResult = valueResult.ToString();
                                                }
                                            }
                                            // A calculation input uses its own translator with its
                                            // own TypeInfo. Without a translator, a child
                                            // property's value replaces the top-level value.
                                            if (testStepCalcExportValue.Translator != null)
                                            {
                                                valueResult = testStepCalcExportValue.Translator.TranslateNative(testStep, valueResult, childName, toleranceClass, testStepCalcExportValue.TypeInfo);
                                            }
                                            else if (valueResult != null && testStepCalcExportValue.ChildProperty != null)
                                            {
                                                valueResult = childValue;
                                            }
                                            // Only double, int, string and enum results fill the
                                            // TestValue; any other type, such as bool, leaves it
                                            // empty. An enum is matched to the list entry whose Id
                                            // equals its integer value.
                                            if (valueResult != null)
                                            {
                                                if (valueResult.GetType() == typeof(double))
                                                {
                                                    calcTestValue.ValueDouble = (double)valueResult;
                                                }
                                                if (valueResult.GetType() == typeof(int))
                                                {
                                                    calcTestValue.ValueInteger = (int)valueResult;
                                                }
                                                if (valueResult.GetType() == typeof(string))
                                                {
                                                    calcTestValue.ValueText = (string)valueResult;
                                                }
                                                if (valueResult.GetType().IsEnum)
                                                {
                                                    List<IEnumTypeInfo> values = EnumTypeInfoHelper.GetValuesByType(valueResult.GetType());
                                                    calcTestValue.ValueList = values.FirstOrDefault(e => e.Id == (int)valueResult);
                                                }
                                            }
                                            break;
                                        case EnumExportValueType.Property:
                                            ExportValueProperty calcExportPropertyValue = exportValueBase as ExportValueProperty;

                                            TestStepProperty calcProperty = null;

                                            if (calcExportPropertyValue.TypeInfo.PropertyGroupId != Guid.Empty)
                                            {
                                                calcProperty = testStep.PropertyValues.FirstOrDefault(p =>
                                                    p.Definition == calcExportPropertyValue.PropertyDefinition &&
                                                    p.GroupId == calcExportPropertyValue.TypeInfo.PropertyGroupId);
                                            }
                                            if (calcProperty == null)
                                            {
                                                calcProperty = testStep.PropertyValues.FirstOrDefault(p =>
                                                    p.Definition == calcExportPropertyValue.PropertyDefinition);
                                            }
                                            if (calcProperty == null)
                                            {
                                                // This continue belongs to the parameter loop. A
                                                // missing property therefore only drops this input
                                                // from calcValues, and the calculation is still
                                                // evaluated without it.
                                                continue;
                                            }

                                            switch (calcExportPropertyValue.PropertyDefinition.PropertyType)
                                            {
                                                case CustomProperties.EnumPropertyType.Check:
                                                    if (calcProperty.ValueBoolean.HasValue)
                                                    {
                                                        calcTestValue.ValueBoolean = calcProperty.ValueBoolean.Value;
                                                    }
                                                    break;
                                                case CustomProperties.EnumPropertyType.Float:
                                                    if (calcProperty.ValueDouble.HasValue)
                                                    {
                                                        calcTestValue.ValueDouble = calcProperty.ValueDouble.Value;
                                                    }
                                                    break;
                                                case CustomProperties.EnumPropertyType.Integer:
                                                    if (calcProperty.ValueInteger.HasValue)
                                                    {
                                                        calcTestValue.ValueInteger = calcProperty.ValueInteger.Value;
                                                    }
                                                    break;
                                                case CustomProperties.EnumPropertyType.List:
                                                    if (calcProperty.ValueList != null && !calcProperty.ValueList.IsUndefinedValue)
                                                    {
                                                        calcTestValue.ValueList = calcProperty.ValueList;
                                                    }
                                                    break;
                                                case CustomProperties.EnumPropertyType.Text:
                                                    if (!string.IsNullOrEmpty(calcProperty.ValueText))
                                                    {
                                                        calcTestValue.ValueText = calcProperty.ValueText;
                                                    }
                                                    break;
                                            }
                                            break;
                                    }

                                    calcValues.Add(calcTestValue);
                                }
                            }

                            // The evaluated result becomes the column value. translator and
                            // lastChild stay null in this branch, so the result is written as
                            // returned.
                            preResult = CalculationSolver.CreateExpression(calcExportValue.Calculation.Formula, calcValues).Evaluate();
                            break;
                    }
                    
                    // Write this tag if some final data has been returned.
                    if (preResult != null)
                    {
                        // An error while translating or writing one column shows a message box and
                        // does not stop the remaining columns; result is still set to true
                        // afterwards.
                        try
                        {
                            // A translator gets the raw top-level value plus the child name.
                            // Without a translator, a mapping with a child property writes the
                            // child's value instead of the top-level object.
                            if (translator != null)
                            {
                                preResult = translator.TranslateNative(testStep, preResult, childName, toleranceClass, exportTypeInfo);
                            }
                            else if (preResult != null && lastChild != null)
                            {
                                preResult = childValue;
                            }

                            // A translator may return null, in which case no element is written
                            // for this column. The state check stops further writing once the
                            // writer has entered its error state.
                            if (preResult != null && writer.WriteState != WriteState.Error)
                            {
                                if (!testStepWritten)
                                {
                                    writer.WriteStartElement("TestStep");
                                    testStepWritten = true;
                                }

                                writer.WriteStartElement(mapping.Column.Name);
                                // Doubles are formatted with the invariant culture, so 1.5 is
                                // written as 1.5 even where the current culture uses a decimal
                                // comma.
                                if(preResult != null && preResult.GetType() == typeof(double))
                                {
                                    writer.WriteValue(((double)preResult).ToString(CultureInfo.InvariantCulture));
                                }
                                else
                                {
                                    writer.WriteValue(preResult);
                                }
                                writer.WriteEndElement();
                            }
                        }
                        catch (Exception ex)
                        {
                            XtraMessageBox.Show(ex.Message, Resources.Msg_TitleError, MessageBoxButtons.OK,
                                MessageBoxIcon.Error);
                        }


                        result = true;
                    }
                }
                // Closes the TestStep element only if one was opened above.
                if (testStepWritten)
                {
                    writer.WriteEndElement();
                }
            }
            catch (Exception ex)
            {
                // A failure while gathering values, such as a reflection error, shows a message
                // box; these message boxes do not depend on the silent flag.
                XtraMessageBox.Show(ex.Message, Resources.Msg_TitleError, MessageBoxButtons.OK,
                    MessageBoxIcon.Error);
            }

            return result;
        }

        /// <summary>
        /// Writes the header, when ExportHeader is set, and then every row as a semicolon-separated
        /// line without quoting; for example the row 1, a, 2.5 becomes 1;a;2.5. Exceptions are
        /// passed on to the entry points.
        /// </summary>
        private static bool ExportToCsv(List<string[]> data, string[] header, ExportOptions exportOptions)
        {
            bool result = false;

            try
            {
                // FileMode.Create replaces an existing target file.
                using (FileStream fs = new FileStream(exportOptions.TargetFileName, FileMode.Create))
                {
                    // Encoding.UTF8 makes the StreamWriter emit a byte order mark at the start of
                    // the file.
                    using (StreamWriter sw = new StreamWriter(fs, Encoding.UTF8))
                    {
                        if (exportOptions.ExportHeader)
                        {
                            // Aggregate without a seed throws InvalidOperationException on an
                            // empty array, so an empty header or row stops the export with an
                            // error.
                            sw.WriteLine(header.Aggregate((a, b) => a + ";" + b));
                        }

                        foreach (string[] items in data)
                        {
                            sw.WriteLine(items.Aggregate((a, b) => a + ";" + b));
                        }

                        fs.Flush();
                    }
                }

                result = true;

            }
            catch (Exception ex)
            {
                throw ex;
            }
           
            
            return result;
        }
    
        /// <summary>
        /// Copies the template to the target, fills the Testplan sheet with header, rows and
        /// metadata, optionally hides that sheet and saves. Exceptions from copying or from
        /// SpreadsheetLight are not caught here and reach the entry points. It returns true once
        /// saving completes.
        /// </summary>
        private static bool ExportToXlsx(List<string[]> data, string[] header, List<MetaDataInfo> metadata, ExportOptions exportOptions)
        {
            bool result = false;


            // The target keeps its directory and base name but takes the template's extension; for
            // example C:\out\plan.xlsx with template tpl.xlsm becomes C:\out\plan.xlsm.
            string fileName = Path.GetFileNameWithoutExtension(exportOptions.TargetFileName) + Path.GetExtension(exportOptions.TemplateFileName);
            fileName = Path.Combine(Path.GetDirectoryName(exportOptions.TargetFileName), fileName);
            
            // Writing the new name back into the options lets ExportAuthorData and the success
            // form use the file that is actually produced.
            exportOptions.TargetFileName = fileName;
            // Copying with overwrite replaces an earlier export of the same name; the template
            // file itself is only read.
            File.Copy(exportOptions.TemplateFileName, exportOptions.TargetFileName, true);

            // The document is opened on the Testplan sheet, and the name check adds that sheet
            // when the template lacks it.
            using (SLDocument doc = new SLDocument(exportOptions.TargetFileName, EXCEL_WORKSHEET))
            {
                if (doc.GetCurrentWorksheetName() != EXCEL_WORKSHEET)
                {
                    doc.AddWorksheet(EXCEL_WORKSHEET);
                }

                // Clearing the sheet first removes template content, so old cells cannot mix with
                // the new rows.
                doc.ClearCellContent();
                int col = 1;
                int row = 1;

                // The header is always written to row 1 here; ExportHeader is checked only by the
                // CSV export.
                foreach (string headerCol in header)
                {
                    doc.SetCellValue(row, col, headerCol);
                    col++;
                }

                foreach (string[] items in data)
                {
                    row++;
                    col = 1;
                    foreach (string item in items)
                    {
                        // The first column is always stored as text. Later cells become numbers
                        // when double.TryParse succeeds with the current culture, and text
                        // otherwise.
                        if(col == 1)
                        {
                            doc.SetCellValue(row, col, item);
                        }
                        else
                        {
                            double doubleVal;
                            if (double.TryParse(item, out doubleVal))
                            {
                                doc.SetCellValue(row, col, doubleVal);
                            }
                            else
                            {
                                doc.SetCellValue(row, col, item);
                            }
                        }
                       

                        col++;
                    }
                }

                foreach (MetaDataInfo metaInfo in metadata)
                {
                    // Metadata goes into columns A to D, one row per entry chosen by its Index:
                    // key, value, source type key and type name. For example Index 0 lands in row
                    // 5001 and Index 2 in row 5003.
                    doc.SetCellValue(5000 + metaInfo.Index + 1, 1, metaInfo.Key);

                    // Text entries, and entries without a definition, get a leading apostrophe on
                    // the value; other types are written without it.
                    if (metaInfo.Definition == null || metaInfo.Definition.ParameterType == EnumParameterType.Text)
                    {
                        doc.SetCellValue(5000 + metaInfo.Index + 1, 2, "'" + metaInfo.Value);
                    }
                    else
                    {
                        doc.SetCellValue(5000 + metaInfo.Index + 1, 2, metaInfo.Value);
                    }

                    // An entry without a definition is written as text.
                    if (metaInfo.Definition != null)
                    {
                        doc.SetCellValue(5000 + metaInfo.Index + 1, 3, metaInfo.Definition.SourceType.Key);
                        doc.SetCellValue(5000 + metaInfo.Index + 1, 4, ConvertMetaParameterType(metaInfo.Definition.ParameterType));
                    }
                    else
                    {
                        // Entries without a definition get source key -1, the same key the XML
                        // export uses to select parameters, and the TEXT type name.
                        doc.SetCellValue(5000 + metaInfo.Index + 1, 3, -1);
                        doc.SetCellValue(5000 + metaInfo.Index + 1, 4, ConvertMetaParameterType(EnumParameterType.Text));
                    }
                }

                if (exportOptions.HideWorksheet)
                {
                    // The first sheet not named Testplan is selected before hiding. When the
                    // workbook has no other sheet, the selection stays unchanged and the hide call
                    // still runs.
                    foreach (string n in doc.GetSheetNames())
                    {
                        if (!string.Equals(n, EXCEL_WORKSHEET, StringComparison.OrdinalIgnoreCase))
                        {
                            doc.SelectWorksheet(n);
                            break;
                        }
                    }

                    doc.HideWorksheet(EXCEL_WORKSHEET);
                }

                // Save writes back to the copied target file opened above.
                doc.Save();
                result = true;
            }




            return result;
        }

        /// <summary>
        /// Turns a parameter type into the uppercase name written in column D of the metadata rows;
        /// any type not listed yields TEXT.
        /// </summary>
        private static string ConvertMetaParameterType(EnumParameterType type)
        {

            string result = "TEXT";
            switch (type)
            {
                case EnumParameterType.Bool:
                    result = "BOOL";
                    break;
                case EnumParameterType.Date:
                    result = "DATE";
                    break;
                case EnumParameterType.Double:
                    result = "DOUBLE";
                    break;
                case EnumParameterType.Integer:
                    result = "INTEGER";
                    break;
                case EnumParameterType.Text:
                    result = "TEXT";
                    break;
            }


            return result;
        }

        /// <summary>
        /// Fills a JALNENOR document from project parameters and the mapped characteristics of each test
        /// step, saves it and reports the save result; failing steps are collected and thrown
        /// together as an ExportException before anything is saved.
        /// </summary>
        private static bool ExportToJalnenor(ExportOptions exportOptions, Project.Project project, bool silent)
        {
            // Update class from name to class object.
            exportOptions.UpdateCustomToleranceClass();

            JALNENORDocument document = new JALNENORDocument();

            // Fill file information.
            foreach (ParameterMappingDefinition mapping in _jalnenorExportSettings.ParameterMappings)
            {
                // Parameter mappings copy project parameters into document-level JALNENOR fields
                // by reflection. A mapping whose parameter key matches no project parameter is
                // skipped.
                ProjectParameter projectParameter = project.Parameters.FirstOrDefault(p => p.Definition.Key == mapping.Parameter.Key);

                if (projectParameter != null)
                {
                    foreach (ValueInfo valueInfo in mapping.JALNENORValues)
                    {
                        if (valueInfo.Property.PropertyType == typeof(string))
                        {
                            // String JALNENOR fields receive the parameter value's ToString; a null
                            // parameter value throws here and aborts the whole export.
                            valueInfo.Property.SetValue(document, projectParameter.Value.ToString());
                        }
                        else
                        {
                            // Non-string fields receive the value object itself, so its runtime
                            // type must fit the field. Otherwise SetValue throws, and since this
                            // loop has no try, the exception reaches the entry point.
                            valueInfo.Property.SetValue(document, projectParameter.Value);
                        }
                      
                    }
                }
            }

          
            List<ExportError> exportErrors = new List<ExportError>();
            // Sorting by number orders both the characteristics in the document and the collected
            // errors, and leaves the project's list sorted.
            project.TestSteps.Sort(new SortTestStepByNumber());

            foreach (TestStepBase testStep in project.TestSteps)
            {
                try
                {
                    // Each test step is converted inside its own try, so one failing step does not
                    // stop the others from being converted and checked.
                    List<JALNENORCharacteristic> jalnenorCharacteristic = CreateJalnenorCharacteristics(testStep, exportOptions.ToleranceClass);

                    // A step without mappings, or without any value, adds nothing to the document.
                    if (!jalnenorCharacteristic.Any())
                    {
                        continue;
                    }

                    document.Characteristics.AddRange(jalnenorCharacteristic);
                }
                catch (Exception ex)
                {
                    // The error records the step number, the display name of its type, the message
                    // and the inner exception, for the error list shown by RunExport.
                    exportErrors.Add(new ExportError(testStep.Number.ToString(), TestStepTypeInfo.GetByType(testStep.TestStepType).DisplayName, ex.Message, ex.InnerException));
                }
            }

            // When any step failed nothing is saved, even though the other steps converted without
            // error.
            if (exportErrors.Any())
            {
                throw new ExportException(exportErrors);
            }

        
            // Save reports its outcome through the result type, which decides the return value
            // below.
            SaveResult result = document.Save(exportOptions.TargetFileName);
            switch (result.ResultType)
            {
                // Both outcomes show the validation dialog in interactive mode. Afterwards only a
                // save with warnings counts as success, so a failed validation keeps RunExport
                // from showing the success form. Silent mode returns true for both and shows
                // nothing.
                case EnumSaveResultType.SuccessWithWarning:
                case EnumSaveResultType.ValidationFailed:
                    if (!silent)
                    {
                        frmJalnenorValidationResult frm = new frmJalnenorValidationResult(_formSettings);
                        frm.Init(result);
                        frm.ShowDialog();

                        return result.ResultType == EnumSaveResultType.SuccessWithWarning;
                    }
                    else
                    {
                        return true;
                    }

                // An unexpected failure returns false. In interactive mode the box also shows the
                // exception message through the {MESSAGE} placeholder.
                case EnumSaveResultType.UnexpectedFailure:
                    if (!silent)
                    {
                        XtraMessageBox.Show(Resources.Msg_Error_JALNENORUnexpected.Replace("{n}", Environment.NewLine).Replace("{MESSAGE}", result.Exception.Message),
                            Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                    return false;
                default:
                    // Any other result type counts as success.
                    return true;
            }
        }

        /// <summary>
        /// Builds one JALNENOR characteristic per mapping group and per multi-value slot of a test step,
        /// in mapping-group order, stopping once the running index passes the slot count.
        /// </summary>
        private static List<JALNENORCharacteristic> CreateJalnenorCharacteristics(TestStepBase testStep, ClassDefinition toleranceClass)
        {
            List<JALNENORCharacteristic> charactersitics = new List<JALNENORCharacteristic>();


            // Collect all entries for this test step type.
            IEnumerable<IGrouping<ExportTypeInfo, Settings.JALNENOR.MappingDefinition>> data = _jalnenorExportSettings.Mappings.Where(m => m.Value.TypeInfo.TestStepType == testStep.TestStepType && m.JALNENORValues.Any()).ToList().GroupBy(m => m.Value.TypeInfo);
            
            // Mappings count only when they target at least one JALNENOR field; the grouping, skip
            // rule and bound work as in the XML writer. Example: MultiValue 1 with groups A, B and
            // C, where B yields nothing, gives max 3. A becomes slot 1, B lowers max to 2, C
            // becomes slot 2, and index 3 then ends the loop with two characteristics.
            int index = 1;
            int characteristicCount = data.Count();
            int max = testStep.MultiValue * characteristicCount;
            // isMultiValue is computed before any group is skipped, so a step with two groups
            // keeps the index suffix even when one of them is skipped.
            bool isMultiValue = testStep.MultiValue > 1 || characteristicCount > 1;

            do
            {
                foreach (IGrouping<ExportTypeInfo, Settings.JALNENOR.MappingDefinition> mappingsByTestStepType in data)
                {
                    bool skip = false;
                    if (characteristicCount > 0)
                    {
                        Settings.JALNENOR.MappingDefinition firstMapping = mappingsByTestStepType.FirstOrDefault();

                        // ReSharper disable once PossibleNullReferenceException
                        if (firstMapping.Value.TypeInfo.ExportProperty != null && firstMapping.Value.TypeInfo.ExportProperty.PropertyType == typeof(NominalValue))
                        {
                            NominalValue value = firstMapping.Value.TypeInfo.ExportProperty.GetValue(testStep) as NominalValue;
                            // A NominalValue that has no value, or a value of 0 or less, removes
                            // this group's slot for the pass; a null NominalValue object does not
                            // cause a skip.
                            if (value != null && (!value.Value.HasValue || value.Value <= 0))
                            {
                                max = max -1;
                                skip = true;
                            }
                           
                        }
                    }

                    if (!skip)
                    {
                        // The running index is the slot used for number suffixes, counted over all
                        // characteristics of this step.
                        JALNENORCharacteristic jalnenorCharacteristic = CreateJalnenorCharacteristic(testStep, index, isMultiValue, toleranceClass, mappingsByTestStepType.ToList());

                        if (jalnenorCharacteristic != null)
                        {
                            charactersitics.Add(jalnenorCharacteristic);
                            index++;
                        }
                        else
                        {
                            // A group that yields no characteristic lowers max by one, as a
                            // skipped group does, so the loop still ends.
                            max = max - 1;
                        }
                    }
                }
            } while (index <= max);

            return charactersitics;
        }

      
        /// <summary>
        /// Builds one characteristic from the mappings of a single group. For each mapping it reads
        /// a raw value from a custom property, the test step or a calculation. Then, for each
        /// JALNENOR field that mapping targets, it applies predefined value mappings and the
        /// translator, and sets the field by reflection. Returns null when no mapping yields a
        /// value.
        /// </summary>
        private static JALNENORCharacteristic CreateJalnenorCharacteristic(TestStepBase testStep, int currentMultiValue, bool isMultiValue, ClassDefinition toleranceClass, List<Settings.JALNENOR.MappingDefinition> mappings)
        {
            JALNENORCharacteristic characteristic = null;

            // Value to store jalnenor string
            object preResult = null;


            // The field translators below receive the first type info for the step type.
            ExportTypeInfo exportTypeInfo = ExportTypeInfo.TypeList.FirstOrDefault(t => t.TestStepType == testStep.TestStepType);
           
            foreach (Settings.JALNENOR.MappingDefinition mapping in mappings)
            {
                object childValue = null;
                string childName = "";
                PropertyInfo lastChild = null;
                TranslatorBase translator = null;
                // Marks raw values that are text; this enables the case-insensitive text value
                // mapping further down.
                bool isTextValue = false;
                preResult = null;

                // A mapping without a source value is skipped.
                if (mapping.Value == null)
                {
                    continue;
                }

                switch (mapping.Value.ValueType)
                {
                    case EnumExportValueType.Property:
                        ExportValueProperty propertyExportValue = mapping.Value as ExportValueProperty;
                            
                        TestStepProperty property = null;

                        // A property in the mapping's group is tried first, then any property with
                        // the same definition; when neither exists, the mapping is skipped.
                        if (propertyExportValue.TypeInfo.PropertyGroupId != Guid.Empty)
                        {
                            property = testStep.PropertyValues.FirstOrDefault(p =>
                                p.Definition == propertyExportValue.PropertyDefinition &&
                                p.GroupId == propertyExportValue.TypeInfo.PropertyGroupId);
                        }
                        if (property == null)
                        {
                            property = testStep.PropertyValues.FirstOrDefault(p =>
                                p.Definition == propertyExportValue.PropertyDefinition);
                        }
                        if (property == null)
                        {
                            continue;
                        }

                        switch (propertyExportValue.PropertyDefinition.PropertyType)
                        {
                            case CustomProperties.EnumPropertyType.Check:
                                if (property.ValueBoolean.HasValue)
                                {
                                    preResult = property.ValueBoolean.Value;
                                }
                                break;
                            case CustomProperties.EnumPropertyType.Float:
                                if (property.ValueDouble.HasValue)
                                {
                                    preResult = property.ValueDouble;
                                }
                                break;
                            case CustomProperties.EnumPropertyType.Integer:
                                if (property.ValueInteger.HasValue)
                                {
                                    preResult = property.ValueInteger;
                                }
                                break;
                            case CustomProperties.EnumPropertyType.List:
                                if (property.ValueList != null && !property.ValueList.IsUndefinedValue)
                                {
                                    preResult = property.ValueList;
                                }
                                break;
                            case CustomProperties.EnumPropertyType.Text:
                                // Text properties are marked as text even when empty, but an empty
                                // text leaves preResult null and so sets no field.
                                isTextValue= true;
                                if (!string.IsNullOrEmpty(property.ValueText))
                                {
                                    preResult = property.ValueText;
                                }
                                break;
                        }
                        break;
                    case EnumExportValueType.TestStep:
                        ExportValueTestStep exportValue = mapping.Value as ExportValueTestStep;
                        translator = exportValue.Translator;

                        lastChild = exportValue.ChildProperty;

                        preResult = exportValue.ValueProperty.GetValue(testStep, null);

                        if (preResult != null && exportValue.ChildProperty != null)
                        {
                            childName = exportValue.ChildProperty.Name;
                            childValue = exportValue.ChildProperty.GetValue(preResult, null);
                        }
                        if (childValue != null && exportValue.NextChildProperty != null)
                        {
                            childName = exportValue.NextChildProperty.Name;
                            childValue = exportValue.NextChildProperty.GetValue(childValue, null);
                        }
                        // Number values get the running index appended in multi-value steps; for
                        // example number 4 in slot 2 becomes 4.2.
                        if (exportValue.IsNumber)
                        {
                            if (isMultiValue)
                            {
                                preResult = preResult.ToString() + "." + currentMultiValue;
                            }
                            else
                            {
                                preResult = preResult.ToString();
                            }
                        }

                        // The text flag follows the declared type of the deepest property in the
                        // chain, not the runtime value. A string grandchild therefore makes the
                        // mapping text even when the top-level property is not.
                        Type propertyType = exportValue.ValueProperty.PropertyType;
                        if (exportValue.ChildProperty != null)
                        {
                            propertyType = exportValue.ChildProperty.PropertyType;
                        }
                        if (exportValue.NextChildProperty != null)
                        {
                            propertyType = exportValue.NextChildProperty.PropertyType;
                        }
                        isTextValue = propertyType == typeof(string);
                        break;
                    case EnumExportValueType.Calculation:
                        ExportValueCalculation calcExportValue = mapping.Value as ExportValueCalculation;
                        // A calculation counts as text when its configured result type is Text.
                        isTextValue = calcExportValue.Calculation.ResultType == Calculations.Settings.EnumResultType.Text;

                        List<string> calcParameters = CalculationSolver.GetParametersFromFormula(calcExportValue.Calculation.Formula);

                        List<Calculations.TestValue> calcValues = new List<Calculations.TestValue>();
                        foreach (string valueName in calcParameters)
                        {
                            // Inputs are gathered as in the XML writer: each formula name once,
                            // ignoring case, and a missing property drops only that input.
                            if (!calcValues.Any(v => string.Equals(v.ExportValue.CalculationShortName, valueName, StringComparison.OrdinalIgnoreCase)))
                            {
                                object valueResult = null;
                                ExportValueBase exportValueBase = calcExportValue.TypeInfo.Values.FirstOrDefault(v => string.Equals(valueName, v.CalculationShortName, StringComparison.OrdinalIgnoreCase));
                                Calculations.TestValue calcTestValue = new Calculations.TestValue(exportValueBase);

                                switch (exportValueBase.ValueType)
                                {
                                    case EnumExportValueType.TestStep:
                                        ExportValueTestStep testStepCalcExportValue = exportValueBase as ExportValueTestStep;
                                        valueResult = testStepCalcExportValue.ValueProperty.GetValue(testStep, null);

                                        if (valueResult != null && testStepCalcExportValue.ChildProperty != null)
                                        {
                                            childName = testStepCalcExportValue.ChildProperty.Name;
                                            childValue = testStepCalcExportValue.ChildProperty.GetValue(valueResult, null);
                                        }
                                        if (childValue != null && testStepCalcExportValue.NextChildProperty != null)
                                        {
                                            childName = testStepCalcExportValue.NextChildProperty.Name;
                                            childValue = testStepCalcExportValue.NextChildProperty.GetValue(childValue, null);
                                        }
                                        if (testStepCalcExportValue.IsNumber)
                                        {
                                            if (isMultiValue)
                                            {
                                                valueResult = valueResult.ToString() + "." + currentMultiValue;
                                            }
                                            else
                                            {
                                                valueResult = valueResult.ToString();
                                            }
                                        }
                                        if (testStepCalcExportValue.Translator != null)
                                        {
                                            valueResult = testStepCalcExportValue.Translator.TranslateNative(testStep, valueResult, childName, toleranceClass, testStepCalcExportValue.TypeInfo);
                                        }
                                        else if (valueResult != null && testStepCalcExportValue.ChildProperty != null)
                                        {
                                            valueResult = childValue;
                                        }
                                        if (valueResult != null)
                                        {
                                            if (valueResult.GetType() == typeof(double))
                                            {
                                                calcTestValue.ValueDouble = (double)valueResult;
                                            }
                                            if (valueResult.GetType() == typeof(int))
                                            {
                                                calcTestValue.ValueInteger = (int)valueResult;
                                            }
                                            if (valueResult.GetType() == typeof(string))
                                            {
                                                calcTestValue.ValueText = (string)valueResult;
                                            }
                                            if (valueResult.GetType().IsEnum)
                                            {
                                                List<IEnumTypeInfo> values = EnumTypeInfoHelper.GetValuesByType(valueResult.GetType());
                                                calcTestValue.ValueList = values.FirstOrDefault(e => e.Id == (int)valueResult);
                                            }
                                        }
                                        break;
                                    case EnumExportValueType.Property:
                                        ExportValueProperty calcExportPropertyValue = exportValueBase as ExportValueProperty;

                                        TestStepProperty calcProperty = null;

                                        if (calcExportPropertyValue.TypeInfo.PropertyGroupId != Guid.Empty)
                                        {
                                            calcProperty = testStep.PropertyValues.FirstOrDefault(p =>
                                                p.Definition == calcExportPropertyValue.PropertyDefinition &&
                                                p.GroupId == calcExportPropertyValue.TypeInfo.PropertyGroupId);
                                        }
                                        if (calcProperty == null)
                                        {
                                            calcProperty = testStep.PropertyValues.FirstOrDefault(p =>
                                                p.Definition == calcExportPropertyValue.PropertyDefinition);
                                        }
                                        if (calcProperty == null)
                                        {
                                            continue;
                                        }

                                        switch (calcExportPropertyValue.PropertyDefinition.PropertyType)
                                        {
                                            case CustomProperties.EnumPropertyType.Check:
                                                if (calcProperty.ValueBoolean.HasValue)
                                                {
                                                    calcTestValue.ValueBoolean = calcProperty.ValueBoolean.Value;
                                                }
                                                break;
                                            case CustomProperties.EnumPropertyType.Float:
                                                if (calcProperty.ValueDouble.HasValue)
                                                {
                                                    calcTestValue.ValueDouble = calcProperty.ValueDouble.Value;
                                                }
                                                break;
                                            case CustomProperties.EnumPropertyType.Integer:
                                                if (calcProperty.ValueInteger.HasValue)
                                                {
                                                    calcTestValue.ValueInteger = calcProperty.ValueInteger.Value;
                                                }
                                                break;
                                            case CustomProperties.EnumPropertyType.List:
                                                if (calcProperty.ValueList != null && !calcProperty.ValueList.IsUndefinedValue)
                                                {
                                                    calcTestValue.ValueList= calcProperty.ValueList;
                                                }
                                                break;
                                            case CustomProperties.EnumPropertyType.Text:
                                                if (!string.IsNullOrEmpty(calcProperty.ValueText))
                                                {
                                                    calcTestValue.ValueText = calcProperty.ValueText;
                                                }
                                                break;
                                        }
                                        break;
                                }

                                calcValues.Add(calcTestValue);
                            }
                        }

                        preResult = CalculationSolver.CreateExpression(calcExportValue.Calculation.Formula, calcValues).Evaluate();
                        // childValue may still hold a value read for a calculation input. Clearing
                        // it makes the value mappings below look up the calculated result instead.
                        childValue = null;
                        break;
                }

                if (preResult != null)
                {
                    // The characteristic is created on the first mapping with a value. A group
                    // whose mappings all yield null therefore returns null and lowers the caller's
                    // bound.
                    if (characteristic == null)
                    {
                        characteristic = new JALNENORCharacteristic();
                    }

                    // The raw values are kept because one mapping can feed several JALNENOR
                    // fields, and each field may map or translate them differently.
                    object rawPreResult = preResult;
                    object rawChildValue = childValue;

                    foreach (ValueInfo jalnenorValue in mapping.JALNENORValues)
                    {
                        preResult = rawPreResult;
                        childValue = rawChildValue;

                        if (jalnenorValue.HasPredefindedValues && mapping.Value.HasPredefinedValues)
                        {
                            // The lookup key is the child value when one was read, else the
                            // top-level value, cast to int; this assumes a predefined-value source
                            // yields an int or an enum boxed as its underlying int, otherwise the
                            // unboxing cast throws and the whole test step is reported as an
                            // export error by ExportToJalnenor.
                            ValueMappingDefinition valueMapping = mapping.ValueMappings.FirstOrDefault(m => m.JALNENORValue == jalnenorValue && m.SourceValueList.Id == (childValue != null ? (int)childValue : (int)preResult));
                            // When no value mapping matches, or the match has no target, this
                            // field is left unset and the next field of the mapping is processed.
                            if (valueMapping == null || valueMapping.TargetValue == null)
                            {
                                continue;
                            }

                            // After a value mapping matches, both preResult and childValue are
                            // replaced by the target value, so the child branch below sees the
                            // mapped value; the next JALNENOR field starts from the source value
                            // again.
                            preResult = valueMapping.TargetValue;
                            childValue = preResult;
                        }
                        else if (jalnenorValue.HasPredefindedValues && isTextValue)
                        {
                            // Text values are matched ignoring case, so OK matches ok. The value
                            // is cast to string, which throws for a non-string and turns the step
                            // into an export error.
                            ValueMappingDefinition valueMapping = mapping.ValueMappings.FirstOrDefault(m => m.JALNENORValue == jalnenorValue && string.Equals(m.SourceValueText, childValue != null ? (string)childValue : (string)preResult, StringComparison.OrdinalIgnoreCase));
                            if (valueMapping == null || valueMapping.TargetValue == null)
                            {
                                continue;
                            }

                            preResult = valueMapping.TargetValue;
                            childValue = preResult;
                        }

                        // The translator output type follows the target JALNENOR property: string
                        // targets get the formatted Translate result, double? targets get
                        // TranslateNative; any other target type falls through to the child value
                        // when a child property exists.
                        if (translator != null && jalnenorValue.Property.PropertyType == typeof(string))
                        {
                            preResult = translator.Translate(testStep, preResult, childName, toleranceClass, exportTypeInfo);
                        }
                        else if (translator != null && jalnenorValue.Property.PropertyType == typeof(double?))
                        {
                            preResult = translator.TranslateNative(testStep, preResult, childName, toleranceClass, exportTypeInfo);
                        }
                        else if (preResult != null && lastChild != null)
                        {
                            preResult = childValue;
                        }

                        // SetValue runs even when preResult is null after translation, so a
                        // translator returning null clears that JALNENOR field instead of leaving it
                        // untouched.
                        jalnenorValue.Property.SetValue(characteristic, preResult);
                    }
                }
            }

            // Null when nothing was found; otherwise the characteristic with every field set by
            // the mappings above.
            return characteristic;
        }
 

        #endregion
    }
}
