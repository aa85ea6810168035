/*
 * Loads, holds and saves a list of calculation definitions kept in a file named
 * Calculation.settings inside a settings folder. The constructor reads that file once through
 * InitSettings. ReloadSettings clears the list and reads the file again. Save writes the whole
 * list back as XML. UpdateCommonSettingsPath switches to another folder, copying the old file
 * there when the new folder has none, and then reloads. Callers can edit the public Calculations
 * list in place and call Save to persist it.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Talratra.Testplan.Common.Export;

namespace Talratra.Testplan.Common.Calculations.Settings
{
    public class SettingsHandler : ICustomSettingsHandler
    {
        /// <summary>
        /// The value reported by Name, used to find this handler by name.
        /// </summary>
        public const string SETTINGSHANDLER_NAME = "CalculationsSettingsHandler";
        private const string CALCULATIONSETTINGS_FILENAME = "Calculation.settings";
        /// <summary>
        /// Starts empty and stays empty when no settings file exists; Save writes exactly these
        /// entries.
        /// </summary>
        public List<CalculationDefinition> Calculations { get; private set; } = new List<CalculationDefinition>();

        /// <summary>
        /// The path is assigned before InitSettings runs, because InitSettings builds the file path
        /// from it.
        /// </summary>
        public SettingsHandler(string commonSettingsPath)
        {
            CommonSettingsPath = commonSettingsPath;

            InitSettings();
        }

        public string CommonSettingsPath { get; private set; }
        public string Name => SETTINGSHANDLER_NAME;

        public void UpdateCommonSettingsPath(string newSettingsPath)
        {
            // The old file location must be built before CommonSettingsPath is replaced.
            string oldPath = Path.Combine(CommonSettingsPath, CALCULATIONSETTINGS_FILENAME);

            CommonSettingsPath = newSettingsPath;

            string newPath = Path.Combine(CommonSettingsPath, CALCULATIONSETTINGS_FILENAME);

            // An existing file in the new folder is never overwritten. If the copy fails, the
            // calculations already loaded are kept and not reloaded from the new path.
            if (File.Exists(oldPath) && !File.Exists(newPath))
                try
                { 
                    File.Copy(oldPath, newPath);
                } 
                catch (System.Exception)
                {
                    // CommonSettingsPath already points at the new folder here, so a later Save
                    // writes the kept list into that folder.
                    return;
                }

            // Reloading also runs when the old file is missing or the new one already exists. The
            // list then mirrors the new folder's file, or becomes empty if that folder has no
            // file.
            ReloadSettings();
        }

        public void ReloadSettings()
        {
            // InitSettings only appends, so without this Clear every reload would duplicate the
            // entries.
            Calculations.Clear();
            InitSettings();
        }

        /// <summary>
        /// ResultType is stored as its integer value and ExportType as its Id string, the same
        /// forms InitSettings parses back; for example Float is written as 2.
        /// </summary>
        public void Save()
        {
            string filePath = Path.Combine(CommonSettingsPath, CALCULATIONSETTINGS_FILENAME);

            CalculationSettings settings = new CalculationSettings();

            foreach(CalculationDefinition calculation in Calculations)
            {
                CalculationSettings.CalculationsRow detailsRow = settings.Calculations.NewCalculationsRow();

                detailsRow.Id = calculation.Id;
                detailsRow.Name = calculation.Name;
                detailsRow.Formula = calculation.Formula;
                detailsRow.ResultType = (int)calculation.ResultType;
                detailsRow.ExportType = calculation.ExportType.Id;

                settings.Calculations.AddCalculationsRow(detailsRow);
            }

            // A file is written even when Calculations is empty; it then holds no calculation
            // rows.
            settings.WriteXml(filePath);
        }

        private void InitSettings()
        {
            
            string filePath = Path.Combine(CommonSettingsPath, CALCULATIONSETTINGS_FILENAME);
            //Check if the settings-file exists
            if (!File.Exists(filePath)) return;

            //Trying to read the settings-file
            CalculationSettings settings = new CalculationSettings();
            // Exceptions from ReadXml are not caught here, so they reach the caller of the
            // constructor or of ReloadSettings.
            settings.ReadXml(filePath);

            foreach (CalculationSettings.CalculationsRow row in settings.Calculations)
            {
                // Rows without Id, ResultType or ExportType are skipped silently; a missing Name
                // or Formula becomes an empty string instead.
                if (row.IsIdNull() ||
                    row.IsResultTypeNull() ||
                    row.IsExportTypeNull()) continue;

                // Matching ignores case, so a stored "abc" finds an Id "ABC"; a row whose export
                // type is unknown is dropped.
                ExportTypeInfo exportType = ExportTypeInfo.TypeList.FirstOrDefault(t => string.Equals(t.Id, row.ExportType, System.StringComparison.OrdinalIgnoreCase));
                if (exportType == null) continue;

                // The cast to EnumResultType is unchecked, so a stored 5 yields a value with no
                // named member rather than an error.
                CalculationDefinition calculation = new CalculationDefinition()
                {
                    Id = row.Id,
                    ResultType = (EnumResultType)row.ResultType,
                    ExportType = exportType,
                    Formula = row.IsFormulaNull() ? "" : row.Formula,
                    Name = row.IsNameNull() ? "" : row.Name

                };

                Calculations.Add(calculation);
            }
        }
       
        
    }
    
}
