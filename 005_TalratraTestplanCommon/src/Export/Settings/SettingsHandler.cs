/*
 * Loads and saves the export configuration from two XML files: a shared file of column definitions
 * and value-to-column mappings under the common settings path, and a per-user options file under
 * the application data path. The constructor reads the shared file first, seeding it from a
 * default file beside the assembly when it is absent, then builds the options from the caller's
 * custom export options plus any stored per-user values. Mappings hold their column as an object,
 * so columns must be loaded before mappings, and Save writes both back by id. Changing the common
 * path moves the shared file when needed and reloads columns and mappings, but ExportOptions is
 * left as loaded.
 */
using Talratra.Units;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Reflection;
using System.Text;

namespace Talratra.Testplan.Common.Export.Settings
{
    public class SettingsHandler : ICustomSettingsHandler
    {
        public const string SETTINGSHANDLER_NAME = "ExportSettingsHandler";

        /// <summary>
        /// Shared file under CommonSettingsPath; the next name is the default copy looked up beside
        /// the executing assembly, the one after it the per-user file under ApplicationDataPath.
        /// </summary>
        private const string EXPORTSETTINGS_FILENAME = "Export.settings";
        private const string DEFAULT_EXPORTSETTINGS_FILENAME = "Export.Settings.xml";
        private const string EXPORTOPTIONS_FILENAME = "Export.options";

        /// <summary>
        /// Both lists are replaced by new instances on every load, so references taken before
        /// ReloadSettings no longer belong to this handler afterwards.
        /// </summary>
        public List<MappingDefinition> Mappings { get; private set; } = new List<MappingDefinition>();
        public List<ColumnDefinition> Columns { get; private set; } = new List<ColumnDefinition>();

        /// <summary>
        /// The paths must be assigned before InitExportSettings runs, since it reads
        /// CommonSettingsPath; customExportOptions must not be null because its members are read
        /// directly.
        /// </summary>
        public SettingsHandler(string commonSettingsPath, string applicationDataPath, CustomExportOptions customExportOptions)
        {
            this.CommonSettingsPath = commonSettingsPath;
            this.ApplicationDataPath = applicationDataPath;

            this.InitExportSettings();
            this.InitExportOptions(customExportOptions);
        }

        public string CommonSettingsPath { get; private set; }
        public string ApplicationDataPath { get; private set; }

        public string Name => SETTINGSHANDLER_NAME;

        public ExportOptionsSettings ExportOptions { get; private set; }

        /// <summary>
        /// Overwrites the per-user file with a single row built from the current defaults; nothing
        /// is written when no options exist.
        /// </summary>
        public void SaveExportOptions()
        {
            if (this.ExportOptions == null)
            {
                return;
            }

            var fileName = Path.Combine(this.ApplicationDataPath, EXPORTOPTIONS_FILENAME);
            var exportOptionsStore = new ExportOptionsStore();

            var row = exportOptionsStore.Settings.NewSettingsRow();
            row.AddCommonTolerances = this.ExportOptions.DefaultAddCommonTolerances;
            row.ExcelTemplateName = this.ExportOptions.DefaultExcelTemplateFile;
            row.ExportPath = this.ExportOptions.DefaultExportPath;
            row.ExportPDF = this.ExportOptions.DefaultExportPDF;
            row.ExportPDFSource = this.ExportOptions.DefaultExportPDFSource;
            // Only the extension is stored; loading maps it back by a case-insensitive extension
            // match. No file type is chosen yet when the first export is cancelled.
            if (this.ExportOptions.DefaultFileType != null)
            {
                row.FileType = this.ExportOptions.DefaultFileType.Extension;
            }
            row.ExcelHideWorksheet = this.ExportOptions.DefaultHideWorksheet;
            row.ExportAuthorData = this.ExportOptions.DefaultExportAuthorData;
            row.Prefix = this.ExportOptions.DefaultPrefix;
            row.Suffix = this.ExportOptions.DefaultSuffix;
            row.SelectedTolerance = this.ExportOptions.DefaultToleranceClass;
            row.UseCustomTolerance = this.ExportOptions.DefaultCustomToleranceActive;

            // A missing tolerance leaves its columns unset, and loading then creates an empty
            // tolerance whose unit falls back to the class default.
            if (this.ExportOptions.DefaultToleranceAngle != null)
            {
                row.CustomAngle_MinValue = this.ExportOptions.DefaultToleranceAngle.MinValue;
                row.CustomAngle_MaxValue = this.ExportOptions.DefaultToleranceAngle.MaxValue;
                // The unit is stored by identifier, which GetUnit tries first when loading.
                row.CustomAngle_Unit = this.ExportOptions.DefaultToleranceAngle.Unit.Identifier;
            }

            if (this.ExportOptions.DefaultToleranceChamfer != null)
            {
                row.CustomChamfer_MinValue = this.ExportOptions.DefaultToleranceChamfer.MinValue;
                row.CustomChamfer_MaxValue = this.ExportOptions.DefaultToleranceChamfer.MaxValue;
                row.CustomChamfer_Unit = this.ExportOptions.DefaultToleranceChamfer.Unit.Identifier;
            }

            if (this.ExportOptions.DefaultToleranceLength != null)
            {
                row.CustomLength_MinValue = this.ExportOptions.DefaultToleranceLength.MinValue;
                row.CustomLength_MaxValue = this.ExportOptions.DefaultToleranceLength.MaxValue;
                row.CustomLength_Unit = this.ExportOptions.DefaultToleranceLength.Unit.Identifier;
            }

            exportOptionsStore.Settings.AddSettingsRow(row);
            exportOptionsStore.WriteXml(fileName);
        }

        /// <summary>
        /// Overwrites the shared file with every column and then every mapping, including mappings
        /// that GetMappingByValue has created but that have no column yet.
        /// </summary>
        public void Save()
        {
            var settingsFilename = Path.Combine(this.CommonSettingsPath, EXPORTSETTINGS_FILENAME);
            var settings = new ExportSettings();

            foreach (var column in this.Columns)
            {
                var row = settings.Columns.NewColumnsRow();
                row.ID = column.Id;
                row.Name = column.Name;
                row.Position = column.Position;

                settings.Columns.AddColumnsRow(row);
            }

            foreach (var mapping in this.Mappings)
            {
                var row = settings.Mappings.NewMappingsRow();
                row.ValueID = mapping.Value.Id;
                // TypeID and TestStepType are both written because loading finds the type only
                // when both match.
                row.TypeID = mapping.Value.TypeInfo.Id;
                row.TestStepType = (int)mapping.Value.TypeInfo.TestStepType;

                // An unassigned mapping keeps ColumnID null, which loading reads back as a null
                // column.
                if (mapping.Column != null)
                {
                    row.ColumnID = mapping.Column.Id;
                }

                settings.Mappings.AddMappingsRow(row);
            }

            settings.WriteXml(settingsFilename);
        }

        /// <summary>
        /// Matches on value id plus TypeInfo compared with ==, so equal ids under different types
        /// stay separate. When nothing matches, a column-less mapping is added and returned, so
        /// repeated calls for the same value give the same object, and the next Save persists it.
        /// </summary>
        public MappingDefinition GetMappingByValue(ExportValueBase value)
        {
            var mapping = this.Mappings.FirstOrDefault(m => m.Value.Id == value.Id && m.Value.TypeInfo == value.TypeInfo);
            if (mapping == null)
            {
                mapping = new MappingDefinition(value);
                this.Mappings.Add(mapping);
            }

            return mapping;
        }

        /// <summary>
        /// Rereads only columns and mappings; ExportOptions keeps its in-memory state.
        /// </summary>
        public void ReloadSettings()
        {
            this.Columns = new List<ColumnDefinition>();
            this.Mappings = new List<MappingDefinition>();

            this.InitExportSettings();
        }

        /// <summary>
        /// The old file is copied only when the new location has none, so an existing file there
        /// wins. Copy errors are ignored, and the reload then seeds the new location from the
        /// default file instead.
        /// </summary>
        public void UpdateCommonSettingsPath(string newSettingsPath)
        {
            var oldPath = Path.Combine(this.CommonSettingsPath, EXPORTSETTINGS_FILENAME);
            this.CommonSettingsPath = newSettingsPath;
            var newPath = Path.Combine(this.CommonSettingsPath, EXPORTSETTINGS_FILENAME);

            if (File.Exists(oldPath) && !File.Exists(newPath))
            {
                try
                {
                    Directory.CreateDirectory(this.CommonSettingsPath);
                    File.Copy(oldPath, newPath);
                }
                catch (System.Exception)
                {
                }
            }

            this.ReloadSettings();
        }

        /// <summary>
        /// Runs the existence check twice because the default copy can also be missing; in that
        /// case the lists keep whatever was set before the call, which is empty on construction and
        /// after ReloadSettings.
        /// </summary>
        private void InitExportSettings()
        {
            var settingsFilename = Path.Combine(this.CommonSettingsPath, EXPORTSETTINGS_FILENAME);
            if (!File.Exists(settingsFilename))
            {
                this.CopyDefaultSettings(settingsFilename);
            }

            if (!File.Exists(settingsFilename))
            {
                return;
            }

            var settings = new ExportSettings();
            settings.ReadXml(settingsFilename);

            // Columns first, because InitMappings resolves each ColumnID against this.Columns.
            this.InitColumns(settings);
            this.InitMappings(settings);
        }

        /// <summary>
        /// The target directory is created even when no default file exists, so a later Save can
        /// write there. File.Copy does not overwrite, and the only caller calls this after finding
        /// the target absent.
        /// </summary>
        private void CopyDefaultSettings(string targetFileName)
        {
            var assemblyPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            var defaultSettingsFilename = Path.Combine(assemblyPath, DEFAULT_EXPORTSETTINGS_FILENAME);

            var directoryName = Path.GetDirectoryName(targetFileName);
            if (!Directory.Exists(directoryName))
            {
                Directory.CreateDirectory(directoryName);
            }

            if (File.Exists(defaultSettingsFilename))
            {
                File.Copy(defaultSettingsFilename, targetFileName);
            }
        }

        /// <summary>
        /// Rows missing an id, name or position are skipped. Positions are taken as stored, and the
        /// list keeps file order without sorting.
        /// </summary>
        private void InitColumns(ExportSettings settings)
        {
            this.Columns = new List<ColumnDefinition>();

            foreach (ExportSettings.ColumnsRow row in settings.Columns)
            {
                if (row.IsIDNull() || row.IsNameNull() || row.IsPositionNull())
                {
                    continue;
                }

                var col = new ColumnDefinition(row.ID)
                {
                    Name = row.Name,
                    Position = row.Position
                };
                this.Columns.Add(col);
            }
        }

        /// <summary>
        /// A row is dropped when a key field is missing, when no registered type matches both step
        /// type and type id, or when that type has no value with the id. A dropped row is also gone
        /// from the file after the next Save.
        /// </summary>
        private void InitMappings(ExportSettings settings)
        {
            this.Mappings = new List<MappingDefinition>();

            foreach (ExportSettings.MappingsRow mappingRow in settings.Mappings)
            {
                if (mappingRow.IsValueIDNull() || mappingRow.IsTestStepTypeNull() || mappingRow.IsTypeIDNull())
                {
                    continue;
                }

                var typeInfo = ExportTypeInfo.TypeList.FirstOrDefault(t => (int)t.TestStepType == mappingRow.TestStepType && t.Id == mappingRow.TypeID);
                if (typeInfo == null)
                {
                    continue;
                }

                var exportValue = typeInfo.Values.FirstOrDefault(v => v.Id == mappingRow.ValueID);
                if (exportValue == null)
                {
                    continue;
                }

                ColumnDefinition column = null;
                if (!mappingRow.IsColumnIDNull())
                {
                    // An unknown column id gives a null column, so the mapping loads as unassigned
                    // instead of being dropped.
                    column = this.Columns.FirstOrDefault(c => c.Id == mappingRow.ColumnID);
                }

                var mapping = new MappingDefinition(exportValue) { Column = column };
                this.Mappings.Add(mapping);
            }
        }

        /// <summary>
        /// PDF enablement and supported file types always come from the caller; only the remaining
        /// defaults come from the file, and each one is set only when its field is present.
        /// </summary>
        private void InitExportOptions(CustomExportOptions customExportOptions)
        {
            this.ExportOptions = new ExportOptionsSettings();
            this.ExportOptions.EnablePDFExport = customExportOptions.EnablePdfExport;
            this.ExportOptions.SupportedFileTypes.AddRange(customExportOptions.SupportedFileTypes);

            var options = Path.Combine(this.ApplicationDataPath, EXPORTOPTIONS_FILENAME);
            if (!File.Exists(options))
            {
                return;
            }

            // The typed dataset reads booleans as xs:boolean, which accepts lowercase true and
            // false but not the capitalised forms. The rewritten text is saved back to disk before
            // it is read.
            var xml = File.ReadAllText(options, Encoding.UTF8);
            xml = xml.Replace("True", "true");
            xml = xml.Replace("False", "false");

            File.WriteAllText(options, xml, Encoding.UTF8);

            var exportOptionsStore = new ExportOptionsStore();
            exportOptionsStore.ReadXml(options);

            // An empty file leaves every default untouched, including the tolerances, which then
            // stay unset.
            if (exportOptionsStore.Settings.Rows.Count == 0)
            {
                return;
            }

            // Only the first row is used, which matches the single row that SaveExportOptions
            // writes.
            var row = exportOptionsStore.Settings.Rows[0] as ExportOptionsStore.SettingsRow;

            if (!row.IsAddCommonTolerancesNull())
            {
                this.ExportOptions.DefaultAddCommonTolerances = row.AddCommonTolerances;
            }

            if (!row.IsExcelTemplateNameNull())
            {
                this.ExportOptions.DefaultExcelTemplateFile = row.ExcelTemplateName;
            }

            if (!row.IsExportPathNull())
            {
                this.ExportOptions.DefaultExportPath = row.ExportPath;
            }

            if (!row.IsExportPDFNull())
            {
                this.ExportOptions.DefaultExportPDF = row.ExportPDF;
            }

            if (!row.IsExportPDFSourceNull())
            {
                this.ExportOptions.DefaultExportPDFSource = row.ExportPDFSource;
            }

            if (!row.IsExportAuthorDataNull())
            {
                ExportOptions.DefaultExportAuthorData = row.ExportAuthorData;
            }

            if (!row.IsFileTypeNull())
            {
                // Looked up in FileTypeInfo.FileTypes, not in SupportedFileTypes; an unknown
                // extension sets DefaultFileType to null.
                this.ExportOptions.DefaultFileType = FileTypeInfo.FileTypes.FirstOrDefault(t => string.Equals(t.Extension, row.FileType, System.StringComparison.OrdinalIgnoreCase));
            }

            if (!row.IsExcelHideWorksheetNull())
            {
                this.ExportOptions.DefaultHideWorksheet = row.ExcelHideWorksheet;
            }

            if (!row.IsPrefixNull())
            {
                this.ExportOptions.DefaultPrefix = row.Prefix;
            }

            if (!row.IsSuffixNull())
            {
                this.ExportOptions.DefaultSuffix = row.Suffix;
            }

            if (!row.IsSelectedToleranceNull())
            {
                this.ExportOptions.DefaultToleranceClass = row.SelectedTolerance;
            }

            if (!row.IsUseCustomToleranceNull())
            {
                this.ExportOptions.DefaultCustomToleranceActive = row.UseCustomTolerance;
            }

            // Once a row is read, all three tolerances are created even when their fields are
            // missing, so each ends up with a unit. Angle falls back to the Degree class default,
            // and length and chamfer to the Length class default, for example when a stored key
            // matches neither an identifier nor a sign.
            this.ExportOptions.DefaultToleranceAngle = new CustomToleranceInfo();

            if (!row.IsCustomAngle_MinValueNull())
            {
                this.ExportOptions.DefaultToleranceAngle.MinValue = row.CustomAngle_MinValue;
            }

            if (!row.IsCustomAngle_MaxValueNull())
            {
                this.ExportOptions.DefaultToleranceAngle.MaxValue = row.CustomAngle_MaxValue;
            }

            if (!row.IsCustomAngle_UnitNull())
            {
                this.ExportOptions.DefaultToleranceAngle.Unit = this.GetUnit(row.CustomAngle_Unit);
            }

            if (this.ExportOptions.DefaultToleranceAngle.Unit == null)
            {
                this.ExportOptions.DefaultToleranceAngle.Unit = UnitHandler.Instance.GetDefaultUnitByClass(EnumUnitClass.Degree);
            }

            this.ExportOptions.DefaultToleranceLength = new CustomToleranceInfo();

            if (!row.IsCustomLength_MinValueNull())
            {
                this.ExportOptions.DefaultToleranceLength.MinValue = row.CustomLength_MinValue;
            }

            if (!row.IsCustomLength_MaxValueNull())
            {
                this.ExportOptions.DefaultToleranceLength.MaxValue = row.CustomLength_MaxValue;
            }

            if (!row.IsCustomLength_UnitNull())
            {
                this.ExportOptions.DefaultToleranceLength.Unit = this.GetUnit(row.CustomLength_Unit);
            }

            if (this.ExportOptions.DefaultToleranceLength.Unit == null)
            {
                this.ExportOptions.DefaultToleranceLength.Unit = UnitHandler.Instance.GetDefaultUnitByClass(EnumUnitClass.Length);
            }

            this.ExportOptions.DefaultToleranceChamfer = new CustomToleranceInfo();

            if (!row.IsCustomChamfer_MinValueNull())
            {
                this.ExportOptions.DefaultToleranceChamfer.MinValue = row.CustomChamfer_MinValue;
            }

            if (!row.IsCustomChamfer_MaxValueNull())
            {
                this.ExportOptions.DefaultToleranceChamfer.MaxValue = row.CustomChamfer_MaxValue;
            }

            if (!row.IsCustomChamfer_UnitNull())
            {
                this.ExportOptions.DefaultToleranceChamfer.Unit = this.GetUnit(row.CustomChamfer_Unit);
            }

            if (this.ExportOptions.DefaultToleranceChamfer.Unit == null)
            {
                this.ExportOptions.DefaultToleranceChamfer.Unit = UnitHandler.Instance.GetDefaultUnitByClass(EnumUnitClass.Length);
            }
        }

        /// <summary>
        /// Tries the identifier first, which is the form SaveExportOptions writes, then the sign.
        /// It returns null when neither matches, and every caller replaces that null with a class
        /// default.
        /// </summary>
        private Unit GetUnit(string unitKey)
        {
            Unit unit = null;

            unit = UnitHandler.Instance.GetUnitByIdentifier(unitKey);

            if (unit == null)
            {
                unit = UnitHandler.Instance.GetUnitBySign(unitKey);
            }

            return unit;
        }
    }
}
