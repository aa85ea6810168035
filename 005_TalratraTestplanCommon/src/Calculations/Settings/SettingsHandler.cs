using System.Collections.Generic;
using System.IO;
using System.Linq;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Export;
using static Talratra.Testplan.Common.Export.ExportTypeInfo;
using Talratra.Testplan.Common.Options;

namespace Talratra.Testplan.Common.Calculations.Settings
{
    /// <summary>
    /// Defines settings for Calculations.
    /// </summary>
    public class SettingsHandler : ICustomSettingsHandler
    {
        /// <summary>
        /// Returned by Name, which identifies this handler.
        /// </summary>
        public const string SETTINGSHANDLER_NAME = "CalculationsSettingsHandler";

        private const string CALCULATIONSETTINGS_FILENAME = "Calculation.settings";
        /// <summary>
        /// Gets the list of all calculations.
        /// </summary>
        public List<CalculationDefinition> Calculations { get; private set; } = new List<CalculationDefinition>();

        #region Constructor
        /// <summary>
        /// Creates the settings handler and reads all calculations from the settings file in the given path.
        /// </summary>
        public SettingsHandler(string commonSettingsPath)
        {
            CommonSettingsPath = commonSettingsPath;
            // init settings with the stored default path
            InitSettings();
        }

        #endregion
        #region Public Properties and Indexers
        /// <summary>
        /// Gets the name of the settings handler.
        /// </summary>
        public string Name => SETTINGSHANDLER_NAME;

        /// <summary>
        /// Gets the current path which should be used for common settings.
        /// </summary>
        public string CommonSettingsPath { get; private set; }
        #endregion
        #region Public Methods
        /// <summary>
        /// This method will be called after a change of this path in an option dialog. So the calling settings handler can copy its settings to the new path for example
        /// </summary>
        /// <param name="newSettingsPath"></param>
        public void UpdateCommonSettingsPath(string newSettingsPath)
        {
            // The old file path has to be taken before CommonSettingsPath is replaced, or it would
            // point at the new folder.
            string old = Path.Combine(CommonSettingsPath, CALCULATIONSETTINGS_FILENAME);

            CommonSettingsPath = newSettingsPath;

            string copyTo = Path.Combine(CommonSettingsPath, CALCULATIONSETTINGS_FILENAME);

            // An existing file in the new folder is kept and never overwritten; the one there is
            // what gets loaded.
            if (File.Exists(old) && !File.Exists(copyTo))
            {
                try
                {
                    // A failed copy is ignored, and the reload then finds no file and leaves
                    // Calculations empty.
                    File.Copy(old, copyTo);
                }
                catch (System.Exception)
                {
                }

            }

            ReloadSettings();
        }

        /// <summary>
        /// Reloads all settings for the manager from the point of the custom xml file. Will be used after changing the file path in the options
        /// </summary>
        public void ReloadSettings()
        {
            // InitSettings only appends, so without this clear a reload would duplicate every
            // calculation.
            Calculations.Clear();

            InitSettings();
        }

        /// <summary>
        /// Saves settings to a specified file.
        /// </summary>
        public void Save()
        {
            // Writes straight to the live settings file, replacing the whole file.
            string tempPath = Path.Combine(CommonSettingsPath, CALCULATIONSETTINGS_FILENAME);

            var settings = new CalculationSettings();

            foreach (CalculationDefinition calculation in Calculations)
            {
                CalculationSettings.CalculationsRow newCalculationsRow = settings.Calculations.NewCalculationsRow();

                newCalculationsRow.Id = calculation.Id;
                newCalculationsRow.Name = calculation.Name;
                newCalculationsRow.Formula = calculation.Formula;
                // The result type is stored as its numeric enum value, so reordering
                // EnumResultType changes how saved files are read.
                newCalculationsRow.ResultType = (int)calculation.ResultType;
                // The export type is stored by its Id and matched case-insensitively when read
                // back.
                newCalculationsRow.ExportType = calculation.ExportType.Id;

                settings.Calculations.AddCalculationsRow(newCalculationsRow);
            }

            settings.WriteXml(tempPath);
        }
        #endregion
        #region Private Functions

        /// <summary>
        /// InitializeSettings
        /// </summary>
        private void InitSettings()
        {
            string tempPath = Path.Combine(CommonSettingsPath, CALCULATIONSETTINGS_FILENAME);

            // A missing file is not an error and leaves the current list unchanged.
            if (!File.Exists(tempPath))
                return;

            var settings = new CalculationSettings();

            settings.ReadXml(tempPath);

            foreach (CalculationSettings.CalculationsRow row in settings.Calculations)
            {  
                // Rows missing an Id, result type or export type are skipped silently, and so is
                // the next save, which drops them.
                if (!row.IsIdNull() && !row.IsResultTypeNull() && !row.IsExportTypeNull())
                {
                    // An export type Id not in TypeList also drops the row.
                    ExportTypeInfo exportTypeInfo = TypeList.FirstOrDefault(t => string.Equals(t.Id, row.ExportType, System.StringComparison.OrdinalIgnoreCase));
                    if (exportTypeInfo != null)
                    {
                        var newCalculation = new CalculationDefinition
                        {
                            Id = row.Id,
                            ResultType = (EnumResultType)row.ResultType,
                            ExportType = exportTypeInfo,
                            Formula = row.IsFormulaNull() ? "" : row.Formula,
                            Name = row.IsNameNull() ? "" : row.Name
                        };

                        Calculations.Add(newCalculation);
                    }
                }
            }
        }

        #endregion

    }
}
