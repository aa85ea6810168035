using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using static Talratra.Testplan.Common.Project.Settings.ProjectSettings;

namespace Talratra.Testplan.Common.Project.Settings
{
    /// <summary>
    /// Keeps project parameter definitions in a typed DataSet stored as an XML file under the
    /// common settings path; the list is filled from that file on construction and on reload.
    /// </summary>
    public class SettingsHandler : ICustomSettingsHandler
    {
        /// <summary>
        /// Name of handler.
        /// </summary>
        public const string SETTINGSHANDLER_NAME = "ProjectSettingsHandler";

        /// <summary>
        /// Name of settings file.
        /// </summary>
        private const string SETTINGS_FILENAME = "Project.settings";

        /// <summary>
        /// Known parameter definitions.
        /// </summary>
        public List<ParameterDefinition> ParameterDefinitions { get; private set; } = new List<ParameterDefinition>();

        /// <summary>
        /// Creates a new SettingsHandler object.
        /// </summary>
        /// <param name="commonSettingsPath"></param>
        public SettingsHandler(string commonSettingsPath)
        {
            // define settings paths
            CommonSettingsPath = commonSettingsPath;

            // init parameter definitions
            InitParameterDefinitions();
        }

        /// <summary>
        /// Path of complete settings XML.
        /// </summary>
        public string CommonSettingsPath { get; private set; }

        /// <summary>
        /// Filename of settings.
        /// </summary>
        public string FileName
        {
            get { return Path.Combine(CommonSettingsPath, SETTINGS_FILENAME); }
        }

        /// <summary>
        /// Name of handler.
        /// </summary>
        public string Name
        {
            get { return SETTINGSHANDLER_NAME; }
        }

        /// <summary>
        /// Saves the complete settings to XML.
        /// </summary>
        public void Save()
        {
            // write settings
            ProjectSettings settings = new ProjectSettings();

            // parameter definitions
            ParameterDefinitions.Sort((a, b) => a.Rank.CompareTo(b.Rank));
            // Rows are written in rank order, so the file order matches the list order after
            // sorting.
            foreach (ParameterDefinition pd in ParameterDefinitions)
            {
                ProjectParameterDefinitionsRow newRow = settings.ProjectParameterDefinitions.NewProjectParameterDefinitionsRow();
                newRow.Key = pd.Key;
                newRow.DisplayName = pd.DisplayName;
                newRow.Type = (int)pd.ParameterType;
                newRow.DefaultValue = pd.DefaultValue;
                newRow.SourceType = pd.SourceType.Key;
                newRow.Rank = pd.Rank;
                newRow.SourceKey = pd.SourceKey;
                settings.ProjectParameterDefinitions.AddProjectParameterDefinitionsRow(newRow);
            }

            // save xml
            settings.WriteXml(FileName);
        }

        /// <summary>
        /// Clears unsaved settings and loads them again from HDD.
        /// </summary>
        public void ReloadSettings()
        {
            // Clearing first is required; otherwise reloading would append a second copy of every
            // definition.
            ParameterDefinitions.Clear();
            InitParameterDefinitions();
        }

        /// <summary>
        /// Updates the path of the common settings.
        /// </summary>
        /// <param name="newSettingsPath"></param>
        public void UpdateCommonSettingsPath(string newSettingsPath)
        {
            // Captured before the path changes, because FileName is derived from
            // CommonSettingsPath.
            string oldFilename = FileName;

            CommonSettingsPath = newSettingsPath;

            // copy existing file to new path
            if (File.Exists(oldFilename) && !File.Exists(FileName))
            {
                // A failed copy is ignored, so the reload below then starts from whatever exists
                // at the new path, possibly an empty list.
                try
                {
                    File.Copy(oldFilename, FileName);
                }
                catch (Exception)
                {

                }
            }
            ReloadSettings();
        }

        /// <summary>
        /// Initializes the parameter definitions.
        /// </summary>
        private void InitParameterDefinitions()
        {
            // With no settings file the list stays empty and nothing is written.
            if (!File.Exists(FileName)) return;
            
            ProjectSettings templates = new ProjectSettings();
            templates.ReadXml(FileName);

            foreach (var row in templates.ProjectParameterDefinitions)
            {
                // Rows missing key, name, type or source type are dropped, and a later Save leaves
                // them out of the file.
                if (row.IsKeyNull()) continue;
                if (row.IsDisplayNameNull()) continue;
                if (row.IsTypeNull()) continue;
                if (row.IsSourceTypeNull()) continue;

                // defaults
                string defaultValue = "";
                if (!row.IsDefaultValueNull())
                    defaultValue = row.DefaultValue;

                // rank
                int rank = 99;
                // A missing rank becomes 99, which marks the list for renumbering below.
                if (!row.IsRankNull())
                    rank = row.Rank;

                // source key
                string sourceKey = "";
                if (!row.IsSourceKeyNull())
                    sourceKey = row.SourceKey;

                // find source type
                SourceTypeInfo sourceType = SourceTypeInfo.GetByKey(row.SourceType);
                // Rows whose source type key is unknown are skipped rather than failing the load.
                if (sourceType != null)
                {
                    ParameterDefinition parameter = new ParameterDefinition(row.Key)
                    {
                        DisplayName = row.DisplayName,
                        ParameterType = (EnumParameterType)row.Type,
                        DefaultValue = defaultValue,
                        SourceType = sourceType,
                        Rank = rank,
                        SourceKey = sourceKey
                    };
                    ParameterDefinitions.Add(parameter);
                }
            }

            // sort parameters by rank and save them
            ParameterDefinitions.Sort((a, b) => a.Rank.CompareTo(b.Rank));
            // Any rank of 99 triggers renumbering to list positions, for example ranks 2, 99, 5
            // become 0, 2, 1, and the result is written back at once. A definition deliberately
            // ranked 99 is renumbered too.
            if (ParameterDefinitions.Any(p => p.Rank == 99))
            {
                ParameterDefinitions.ForEach(p => p.Rank = ParameterDefinitions.IndexOf(p));
                Save();
            }
        }
    }
}
