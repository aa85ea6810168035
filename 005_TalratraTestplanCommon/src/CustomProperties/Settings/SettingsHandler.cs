/*
 * Holds the custom property definitions read from an XML settings file in a common settings
 * folder, split into common properties and value properties. Loading reads the file through a
 * typed data set, skips rows that lack required fields, sorts both lists and each definition's
 * list values by Rank, and adds a built-in list property if the file lacks it. The constructor
 * loads without seeding the file. UpdateCommonSettingsPath moves the data to a new folder and
 * reloads, this time seeding from a default file in the installation folder when needed. Save
 * writes both lists back to the same file.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Talratra.Testplan.Common.CustomProperties.Settings
{
    public class SettingsHandler : ICustomSettingsHandler
    {
        public const string SETTINGSHANDLER_NAME = @"PropertiesSettingsHandler";
        private const string SETTINGS_FILENAME = @"Properties.settings";
        private const string DEFAULT_SETTINGS_FILENAME = @"properties.settings.xml";

        #region Data

        /// <summary>
        /// Definitions whose IsValue is false, kept sorted by Rank after every load and every save.
        /// </summary>
        public List<PropertyDefinition> CommonPropertyDefinitions { get; private set; } = new List<PropertyDefinition>();
        public List<PropertyDefinition> ValuePropertyDefinitions { get; private set; } = new List<PropertyDefinition>();

        #endregion

        /// <summary>
        /// Passing false means a missing settings file is not seeded from the installation default
        /// here. The handler then starts with only the built-in value property.
        /// </summary>
        public SettingsHandler (string commonSettingsPath, string installationPath)
        {
            InstallationPath = installationPath;
            CommonSettingsPath = commonSettingsPath;

            InitPropertyDefinitions(false);
        }

        public string CommonSettingsPath { get; private set; }
        public string InstallationPath { get; private set; }

        /// <summary>
        /// Derived from the current CommonSettingsPath, so it follows every path update. With a
        /// path of C:\S, it returns C:\S\Properties.settings.
        /// </summary>
        public string FileName
        {
            get { return Path.Combine(CommonSettingsPath, SETTINGS_FILENAME); }
        }

        public string Name
        {
            get { return SETTINGSHANDLER_NAME; }
        }

        /// <summary>
        /// The old file name must be read before the path changes. Afterwards FileName already
        /// points at the new folder.
        /// </summary>
        public void UpdateCommonSettingsPath (string newSettingsPath)
        {
            string oldFileName = FileName;

            CommonSettingsPath = newSettingsPath;

            string newFileName = FileName;

            // An existing file at the new location is kept and not overwritten, and a failed copy
            // is ignored. Either way the reload below reads whatever file is at the new location.
            if (File.Exists(oldFileName) && !File.Exists(newFileName))
            {
                try
                {
                    File.Copy(oldFileName, newFileName);
                }
                catch (Exception)
                { }
            }

            ReloadSettings();
        }

        /// <summary>
        /// Loading appends to both lists, so they are cleared first to avoid duplicate definitions.
        /// </summary>
        private void ReloadSettings ()
        {
            CommonPropertyDefinitions.Clear();
            ValuePropertyDefinitions.Clear();

            InitPropertyDefinitions(true);
        }

        /// <summary>
        /// With initDefaults true and no settings file, the folder is created and the default file
        /// is copied in. If either step throws, the method returns with the lists left as they were
        /// and no built-in property added.
        /// </summary>
        private void InitPropertyDefinitions (bool initDefaults)
        {
            PropertyDefinition columnDefinition;

            if (initDefaults && !File.Exists(FileName))
            {
                if (!Directory.Exists(CommonSettingsPath))
                {
                    try
                    {
                        Directory.CreateDirectory(CommonSettingsPath);
                    }
                    catch (Exception)
                    {
                        return;
                    }
                }

                string defaultFileName = Path.Combine(InstallationPath, DEFAULT_SETTINGS_FILENAME);

                if (File.Exists(defaultFileName))
                {
                    try
                    {
                        File.Copy(defaultFileName, FileName, true);
                    }
                    catch (Exception)
                    {
                        return;
                    }
                }
            }

            // With no file to read, the built-in value property is the only definition.
            if (!File.Exists(FileName))
            {
                CheckForDefaultValueProperties();
                return;
            }

            PropertySettings settings = new PropertySettings();
            settings.ReadXml(FileName);

            foreach (PropertySettings.PropertyDefinitionsRow definitionRow in settings.PropertyDefinitions)
            {
                // A definition needs an ID, a display name and a property type. Rows lacking any
                // of them are skipped along with their list values.
                if (definitionRow.IsIDNull() || definitionRow.IsDisplayNameNull() || definitionRow.IsPropertyTypeNull())
                    continue;

                columnDefinition = new PropertyDefinition
                {
                    Id = definitionRow.ID,
                    DisplayName = definitionRow.DisplayName,
                    PropertyType = (EnumPropertyType) definitionRow.PropertyType,
                };

                // Optional columns that are null leave the PropertyDefinition's own defaults in
                // place.
                if (!definitionRow.IsIsValueNull())
                {
                    columnDefinition.IsValue = definitionRow.IsValue;
                }

                if (!definitionRow.IsTestStepTypeNull())
                {
                    columnDefinition.TestStepType = (Talratra.Testplan.Common.TestStep.EnumTestStepType) definitionRow.TestStepType;
                }

                if (!definitionRow.IsRankNull())
                {
                    columnDefinition.Rank = definitionRow.Rank;
                }

                if (!definitionRow.IsCalculationNameNull())
                {
                    columnDefinition.CalculationName = definitionRow.CalculationName;
                }

                if (!definitionRow.IsIsBuildInNull())
                {
                    columnDefinition.IsBuildIn = definitionRow.IsBuildIn;
                }

                // IsValue alone decides which of the two lists receives the definition.
                if (columnDefinition.IsValue)
                {
                    ValuePropertyDefinitions.Add(columnDefinition);
                }
                else
                {
                    CommonPropertyDefinitions.Add(columnDefinition);
                }

                ListValueDefinition listValue;

                // Child list-value rows come through the data set relation to this definition row.
                // Rows lacking an ID, a display text or the undefined flag are skipped.
                foreach (PropertySettings.ListValueDefinitionsRow valueRow in definitionRow.GetListValueDefinitionsRows())
                {
                    if (valueRow.IsIDNull() || valueRow.IsDisplayTextNull() || valueRow.IsIsUndefinedValueNull())
                        continue;

                    listValue = new ListValueDefinition
                    {
                        Id = valueRow.ID,
                        DisplayName = valueRow.DisplayText,
                        IsUndefinedValue = valueRow.IsUndefinedValue
                    };

                    if (!valueRow.IsRankNull())
                    {
                        listValue.Rank = valueRow.Rank;
                    }

                    columnDefinition.ListValues.Add(listValue);
                }

                // List values are ordered by Rank. Equal ranks may come out in any order, because
                // List.Sort is not stable.
                columnDefinition.ListValues.Sort((a, b) => a.Rank.CompareTo(b.Rank));
            }

            // The built-in property is added before sorting so that its Rank of 0 places it ahead
            // of positively ranked value properties.
            CheckForDefaultValueProperties();
            CommonPropertyDefinitions.Sort((a, b) => a.Rank.CompareTo(b.Rank));
            ValuePropertyDefinitions.Sort((a, b) => a.Rank.CompareTo(b.Rank));
        }

        /// <summary>
        /// Sorting first makes the file list common definitions in rank order, followed by value
        /// definitions in rank order.
        /// </summary>
        public void Save()
        {
            CommonPropertyDefinitions.Sort((a, b) => a.Rank.CompareTo(b.Rank));
            ValuePropertyDefinitions.Sort((a, b) => a.Rank.CompareTo(b.Rank));

            PropertySettings settings = new PropertySettings();

            List<PropertyDefinition> allDefinitions = new List<PropertyDefinition>();

            allDefinitions.AddRange(CommonPropertyDefinitions);
            allDefinitions.AddRange(ValuePropertyDefinitions);

            PropertySettings.PropertyDefinitionsRow propertyDefinitionsRow;

            foreach (PropertyDefinition column in allDefinitions)
            {
                propertyDefinitionsRow = settings.PropertyDefinitions.NewPropertyDefinitionsRow();

                propertyDefinitionsRow.ID = column.Id;
                propertyDefinitionsRow.DisplayName = column.DisplayName;
                propertyDefinitionsRow.PropertyType = (int) column.PropertyType;
                propertyDefinitionsRow.TestStepType = (int) column.TestStepType;
                propertyDefinitionsRow.Rank = column.Rank;
                propertyDefinitionsRow.IsValue = column.IsValue;
                propertyDefinitionsRow.IsBuildIn = column.IsBuildIn;
                propertyDefinitionsRow.CalculationName = column.CalculationName;

                settings.PropertyDefinitions.AddPropertyDefinitionsRow(propertyDefinitionsRow);

                PropertySettings.ListValueDefinitionsRow valueRow;

                foreach (ListValueDefinition value in column.ListValues)
                {
                    valueRow = settings.ListValueDefinitions.NewListValueDefinitionsRow();

                    valueRow.ID = value.Id;
                    valueRow.DisplayText = value.DisplayName;
                    valueRow.IsUndefinedValue = value.IsUndefinedValue;
                    // PropertyID links each list-value row back to its definition, which is how
                    // loading finds it again through GetListValueDefinitionsRows.
                    valueRow.PropertyID = column.Id;
                    valueRow.Rank = value.Rank;

                    settings.ListValueDefinitions.AddListValueDefinitionsRow(valueRow);
                }
            }

            settings.WriteXml(FileName);
        }

        /// <summary>
        /// Ensures the value list holds the built-in list property with this fixed Guid and its
        /// three list values, Ids 0, 1 and 2 ranked 1, 2 and 3. Only missing entries are added, so
        /// display names or ranks already in the file are kept. Id 0 is flagged as the undefined
        /// value, which list filters fall back to when nothing is selected.
        /// </summary>
        private void CheckForDefaultValueProperties()
        {
            PropertyDefinition defaultProperty_ToolBound = ValuePropertyDefinitions.FirstOrDefault(p => p.Id == new Guid("e176416b-b772-4a2d-b1e9-461079333d9d"));

            if (defaultProperty_ToolBound == null)
            {
                defaultProperty_ToolBound = new PropertyDefinition
                {
                    Id = new Guid("e176416b-b772-4a2d-b1e9-461079333d9d"),
                    DisplayName = Properties.Resources.DefaultProperty_ToolBound_DisplayName,
                    PropertyType = EnumPropertyType.List,
                    Rank = 0,
                    CalculationName = @"tb",
                    IsBuildIn = true,
                    IsValue = true,
                };

                ValuePropertyDefinitions.Add(defaultProperty_ToolBound);
            }

            // Each list value is checked by Id on its own, so a file holding only Id 1 receives
            // Ids 0 and 2.
            ListValueDefinition listValue_TB = defaultProperty_ToolBound.ListValues.FirstOrDefault(v => v.Id == 0);

            if (listValue_TB == null)
            {
                listValue_TB = new ListValueDefinition
                {
                    Id = 0,
                    DisplayName = Properties.Resources.DefaultProperty_ToolBound_ListValue_Undefined,
                    IsUndefinedValue = true,
                    Rank = 1
                };

                defaultProperty_ToolBound.ListValues.Add(listValue_TB);
            }

            listValue_TB = defaultProperty_ToolBound.ListValues.FirstOrDefault(v => v.Id == 1);

            if (listValue_TB == null)
            {
                listValue_TB = new ListValueDefinition
                {
                    Id = 1,
                     DisplayName = Properties.Resources.DefaultProperty_ToolBound_ListValue_ToolBound,
                    IsUndefinedValue = false,
                    Rank = 2
                };

                defaultProperty_ToolBound.ListValues.Add(listValue_TB);
            }

            listValue_TB = defaultProperty_ToolBound.ListValues.FirstOrDefault(v => v.Id == 2);

            if (listValue_TB == null)
            {
                listValue_TB = new ListValueDefinition
                {
                    Id = 2,
                    DisplayName = Properties.Resources.DefaultProperty_ToolBound_ListValue_NotToolBound,
                    IsUndefinedValue = false,
                    Rank = 3
                };

                defaultProperty_ToolBound.ListValues.Add(listValue_TB);
            }

        }
    }
}
