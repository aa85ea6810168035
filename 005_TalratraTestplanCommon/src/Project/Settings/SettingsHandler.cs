using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Talratra.Testplan.Common.Project.Settings
{
    /// <summary>
    /// Handler für Projekt-spezifische Einstellungen
    /// </summary>
    public class SettingsHandler : ICustomSettingsHandler
    {
        public const string SETTINGSHANDLER_NAME = "ProjectSettingsHandler";

        private const string SETTINGS_FILENAME = "Project.settings";

        /// <summary>
        /// Die Definitionen der Parameter für übergreifende und spezifische Felder in der Gesamtkomponentenliste
        /// </summary>
        public List<ParameterDefinition> ParameterDefinitions { get; private set; } = new List<ParameterDefinition>();

        /// <summary>
        /// Ctor
        /// </summary>
        public SettingsHandler(string commonSettingsPath)
        {
            // CommonSettingsPath must be set before loading, because FileName is derived from it.
            CommonSettingsPath = commonSettingsPath;
            InitParameterDefinitions();
        }

        /// <summary>
        /// Der Pfad für die globalen Einstellungen
        /// </summary>
        public string CommonSettingsPath { get; private set; }

        /// <summary>
        /// Der Dateiname der Einstellungsdatei
        /// </summary>
        public string FileName { get { return Path.Combine(CommonSettingsPath, SETTINGS_FILENAME); } }

        /// <summary>
        /// Der Name des Einstellungshandlers
        /// </summary>
        public string Name { get { return SETTINGSHANDLER_NAME; } }

        /// <summary>
        /// Speichert die Änderungen der Definitionen in der Einstellungsdatei
        /// </summary>
        public void Save()
        {
            var projectSettings = new ProjectSettings();

            // Sorts the live list in place; List.Sort is not stable, so definitions with equal
            // Rank may swap order.
            ParameterDefinitions.Sort((a, b) => a.Rank.CompareTo(b.Rank));
            foreach (var parameterDefinition in ParameterDefinitions)
            {
                var row = projectSettings.ProjectParameterDefinitions.NewProjectParameterDefinitionsRow();
                row.Key = parameterDefinition.Key;
                row.DisplayName = parameterDefinition.DisplayName;
                row.Type = (int)parameterDefinition.ParameterType;
                row.DefaultValue = parameterDefinition.DefaultValue;
                row.SourceType = parameterDefinition.SourceType.Key;
                row.Rank = parameterDefinition.Rank;
                row.SourceKey = parameterDefinition.SourceKey;
                projectSettings.ProjectParameterDefinitions.AddProjectParameterDefinitionsRow(row);
            }

            // Overwrites the whole file, so only the definitions currently in the list are kept.
            projectSettings.WriteXml(FileName);
        }

        /// <summary>
        /// Lädt die Einstellung neu, shared Ordner wurde geändert
        /// </summary>
        public void ReloadSettings()
        {
            // InitParameterDefinitions only appends, so clearing first prevents duplicates.
            ParameterDefinitions.Clear();
            InitParameterDefinitions();
        }

        /// <summary>
        /// Aktualisiert den Pfad für die Allgemeinen Einstellungen
        ///  * neuen Pfad übernehmen
        ///  * Projekteinstellungen im neuen Settings Pfad kopieren, sofern nicht vorhanden
        ///  * Reload Projekteinstellungen 
        /// </summary>
        public void UpdateCommonSettingsPath(string newSettingsPath)
        {
            // Captured before the path changes: FileName is computed from CommonSettingsPath, so
            // afterwards it already points into the new folder.
            string projectSettingsPath = FileName;

            CommonSettingsPath = newSettingsPath;

            // Projekteinstellungen kopieren, sofern im neuen Pfad noch keine vorhanden sind
            if (File.Exists(projectSettingsPath) && !File.Exists(FileName))
            {
                // An existing file in the new folder is never overwritten. A failed copy is
                // ignored, and the reload then reads whatever the new folder holds, possibly
                // nothing.
                try
                {
                    File.Copy(projectSettingsPath, FileName);
                }
                catch (Exception) { }
            }

            ReloadSettings();
        }

        /// <summary>
        /// Initialisiert die Parameterdefinitionen aus der Einstellungsdatei
        /// </summary>
        private void InitParameterDefinitions()
        {
            // A missing file leaves the list empty; no file is created here.
            if (!File.Exists(FileName))
                return;

            var projectSettings = new ProjectSettings();
            projectSettings.ReadXml(FileName);

            foreach (ProjectSettings.ProjectParameterDefinitionsRow row in projectSettings.ProjectParameterDefinitions)
            {
                // Rows lacking Key, DisplayName, Type or SourceType are skipped. DefaultValue,
                // Rank and SourceKey are optional.
                if (!row.IsKeyNull() && !row.IsDisplayNameNull() && !row.IsTypeNull() && !row.IsSourceTypeNull())
                {
                    string defaultValue = "";
                    if (!row.IsDefaultValueNull())
                        defaultValue = row.DefaultValue;

                    // 99 marks a row without a stored rank and triggers renumbering below.
                    int rank = 99;
                    if (!row.IsRankNull())
                        rank = row.Rank;
                    
                    string sourceKey = "";
                    if (!row.IsSourceKeyNull())
                        sourceKey = row.SourceKey;
                    
                    // Rows whose source type key is unknown are dropped as well.
                    SourceTypeInfo sourceType = SourceTypeInfo.GetByKey(row.SourceType);
                    if (sourceType != null)
                    {
                        var parameterDefinition = new ParameterDefinition(row.Key) { DisplayName = row.DisplayName, ParameterType = (EnumParameterType)row.Type, DefaultValue = defaultValue, SourceType = sourceType, Rank = rank, SourceKey = sourceKey };
                        ParameterDefinitions.Add(parameterDefinition);
                    }
                }
            }

            ParameterDefinitions.Sort((a, b) => a.Rank.CompareTo(b.Rank));
            // Any rank of 99 renumbers all definitions by sorted position and writes the file
            // back, e.g. ranks 2, 5, 99 become 0, 1, 2. A stored rank of exactly 99 also triggers
            // this, and rows skipped above are then absent from the rewritten file.
            if (ParameterDefinitions.Any(p => p.Rank == 99))
            {
                ParameterDefinitions.ForEach(p => p.Rank = ParameterDefinitions.IndexOf(p));
                Save();
            }
        }
    }
}
