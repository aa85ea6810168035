using Talratra.Testplan.Common.JALNENOR;
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.Project.Settings;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;

namespace Talratra.Testplan.Common.Export.Settings.JALNENOR
{
    /// <summary>
    /// Owns the JALNENOR export mappings, loads them from the settings file under the common settings
    /// path and writes them back as XML.
    /// </summary>
    public class SettingsHandler : ICustomSettingsHandler
    {
        /// <summary>
        /// Custom settingshandler name.
        /// </summary>
        public const string SETTINGSHANDLER_NAME = "JALNENORExportSettingsHandler";

        /// <summary>
        /// Settings file name for export settings.
        /// </summary>
        private const string EXPORTSETTINGS_FILENAME = "JALNENOR.Export.settings";

        /// <summary>
        /// Default settings file name fpr export settings.
        /// </summary>
        private const string DEFAULT_EXPORTSETTINGS_FILENAME = "JALNENOR.Export.Settings.xml";

        /// <summary>
        /// Supplies the parameter definitions that parameter mappings are resolved against when
        /// loading.
        /// </summary>
        private Project.Settings.SettingsHandler _projectSettings = null;

        /// <summary>
        /// List of configured mappings.
        /// </summary>
        public List<MappingDefinition> Mappings { get; private set; } = new List<MappingDefinition>();

        /// <summary>
        /// List of configured parameter mappings.
        /// </summary>
        public List<ParameterMappingDefinition> ParameterMappings { get; private set; } = new List<ParameterMappingDefinition>();

        /// <summary>
        /// Creates the settings handler.
        /// </summary>
        /// <param name="commonSettingsPath">Common settings path.</param>
        public SettingsHandler(string commonSettingsPath, Project.Settings.SettingsHandler projectSettings)
        {
            CommonSettingsPath = commonSettingsPath;
            _projectSettings = projectSettings;
            // Loading in the constructor means a new handler already holds the stored mappings, or
            // a copy of the defaults.
            InitSettings();
        }

        /// <summary>
        /// Common settings path.
        /// </summary>
        public string CommonSettingsPath { get; private set; }

        /// <summary>
        /// Settings file.
        /// </summary>
        public string FileName
        {
            get
            {
                return Path.Combine(CommonSettingsPath, EXPORTSETTINGS_FILENAME);
            }
        }

        /// <summary>
        /// Reads or creates the mapping information for an export value
        /// </summary>
        /// <param name="value">Export value.</param>
        /// <returns>Mapping settigs for value.</returns>
        public MappingDefinition GetMappingByValue(ExportValueBase value)
        {
            // A value is identified by id together with its type, so equal ids under different
            // types get separate mappings.
            MappingDefinition mapping = Mappings.FirstOrDefault(m => m.Value.Id == value.Id && m.Value.TypeInfo == value.TypeInfo);
            if (mapping == null)
            {
                mapping = new MappingDefinition(value);
                // The new mapping is added right away, so asking again for the same value returns
                // this instance.
                Mappings.Add(mapping);
            }
            return mapping;
        }

        /// <summary>
        /// Reads or creates the mapping information for a parameter
        /// </summary>
        /// <param name="parameter">Parameter</param>
        /// <returns>Mapping settings for parameter.</returns>
        public ParameterMappingDefinition GetParameterMappingByParameter(ParameterDefinition parameter)
        {
            // Parameters are matched by key only; a missing mapping is created and kept, as for
            // export values.
            ParameterMappingDefinition mapping = ParameterMappings.FirstOrDefault(m => m.Parameter.Key == parameter.Key);
            if (mapping == null)
            {
                mapping = new ParameterMappingDefinition(parameter);
                ParameterMappings.Add(mapping);
            }
            return mapping;
        }

        public string Name 
        { 
            get
            { 
                return SETTINGSHANDLER_NAME;
            }
        }

        /// <summary>
        /// Saves the mappings to xml.
        /// </summary>
        public void Save()
        {
            JALNENORExportSettings settings = new JALNENORExportSettings();
            // Both counters run across value and parameter mappings, so every MappingId and KeyId
            // in the file is unique and links key rows to their owner.
            int mappingId = 0;
            int keyId = 0;

            //convert mapping list to xml file
            foreach (MappingDefinition mapping in Mappings)
            {
                mappingId++;
                JALNENORExportSettings.MappingsRow mappingRow = settings.Mappings.NewMappingsRow();
               
                // Ids are regenerated from 1 on each save; they only tie rows together inside one
                // file.
                mappingRow.MappingId = mappingId;
                mappingRow.ValueID = mapping.Value.Id;
                mappingRow.TypeID = mapping.Value.TypeInfo.Id;
                mappingRow.TestStepType = (int)mapping.Value.TypeInfo.TestStepType;

                //convert jalnenor value list to xml file
                foreach (ValueInfo jalnenorValue in mapping.JALNENORValues)
                {
                    keyId++;

                    JALNENORExportSettings.JALNENORKeysRow keyRow = settings.JALNENORKeys.NewJALNENORKeysRow();
                    keyRow.KeyId = keyId;
                    keyRow.MappingId = mappingId;
                    keyRow.JALNENORKey = jalnenorValue.Key;
                    settings.JALNENORKeys.AddJALNENORKeysRow(keyRow);

                    //convert value mapping list to xml file
                    foreach (ValueMappingDefinition valueMapping in mapping.ValueMappings.Where(v => v.JALNENORValue == jalnenorValue))
                    {
                        JALNENORExportSettings.ValueMappingRow valueMappingRow = settings.ValueMapping.NewValueMappingRow();
                        valueMappingRow.KeyId = keyId;
                        if (valueMapping.SourceValueList != null)
                        {
                            valueMappingRow.SourceValueList = valueMapping.SourceValueList.Id;
                        }
                        valueMappingRow.SourceValueText = valueMapping.SourceValueText;
                        valueMappingRow.IsTextMapping = valueMapping.IsTextMapping;
                        // -1 marks "no target value" in the file.
                        valueMappingRow.TargetValue = (valueMapping.TargetValue == null) ? -1: valueMapping.TargetValue.Id;
                        settings.ValueMapping.AddValueMappingRow(valueMappingRow);
                    }
                }
                // The mapping row is added after its key rows were created; the key rows refer to
                // it only through MappingId.
                settings.Mappings.AddMappingsRow(mappingRow);
            }

            //convert parameter mapping list to xml file
            foreach (ParameterMappingDefinition mapping in ParameterMappings)
            {
                // Continues the same counter so parameter mapping ids never collide with value
                // mapping ids sharing the JALNENORKeys table.
                mappingId++;
                JALNENORExportSettings.ParameterMappingRow parameterMappingRow = settings.ParameterMapping.NewParameterMappingRow();
                parameterMappingRow.MappingId = mappingId;
                parameterMappingRow.ParameterId = mapping.Parameter.Key;

                //convert jalnenor value list to xml file
                foreach (ValueInfo jalnenorValue in mapping.JALNENORValues)
                {
                    keyId++;

                    JALNENORExportSettings.JALNENORKeysRow keyRow = settings.JALNENORKeys.NewJALNENORKeysRow();
                    keyRow.KeyId = keyId;
                    keyRow.MappingId = mappingId;
                    keyRow.JALNENORKey = jalnenorValue.Key;
                    settings.JALNENORKeys.AddJALNENORKeysRow(keyRow);
                }
                settings.ParameterMapping.AddParameterMappingRow(parameterMappingRow);
            }

            settings.WriteXml(FileName);
        }

        /// <summary>
        /// Updates the used settings path (file paths will not be changed).
        /// Reloads the settings if necessary.
        /// </summary>
        /// <param name="newSettingsPath">New paths.</param>
        public void UpdateCommonSettingsPath(string newSettingsPath)
        {
            // The old path is taken before the change because FileName is derived from
            // CommonSettingsPath.
            string oldFile = FileName;
            CommonSettingsPath = newSettingsPath;

            //copy settings file to new directory
            if (File.Exists(oldFile) && !File.Exists(FileName))
            {
                try
                {
                    // A failed copy is ignored; reloading then falls back to the default settings
                    // or to what is already there.
                    File.Copy(oldFile, FileName);
                }
                catch (Exception)
                {
                }
            }
            
            ReloadSettings();
        }

        /// <summary>
        /// Reloads the configuration using the configured file path.
        /// </summary>
        public void ReloadSettings()
        {
            // Both lists are cleared here, so nothing from the previous folder remains when no file
            // is loaded.
            this.Mappings.Clear();
            this.ParameterMappings.Clear();
            InitSettings();
        }

        /// <summary>
        /// Reads the settings from xml.
        /// </summary>
        private void InitSettings()
        {
            //copy default settings file if it does not exist
            if (!File.Exists(FileName))
            {
                // On first use the shipped default file is copied so the user starts with the
                // default mappings.
                CopyDefaultSettings(FileName);
            }

            //exit, if config does not exist
            if (!File.Exists(FileName))
                return;

            JALNENORExportSettings settings = new JALNENORExportSettings();
            // Reads into a typed DataSet whose relations give each mapping its key rows and each
            // key row its value mappings.
            settings.ReadXml(FileName);
            InitMappings(settings);

        }

        /// <summary>
        /// Copys the default settings to the target directory.
        /// </summary>
        /// <param name="targetFileName">Target file for settings.</param>
        private void CopyDefaultSettings(string targetFileName)
        {
            // The default file is looked up next to the executing assembly.
            string defaultConfigFile = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            defaultConfigFile = Path.Combine(defaultConfigFile, DEFAULT_EXPORTSETTINGS_FILENAME);

            string targetDir = Path.GetDirectoryName(targetFileName);
            if (!Directory.Exists(targetDir))
            {
                // The target directory may not exist yet on first use of a new settings path.
                Directory.CreateDirectory(targetDir);
            }
            if (File.Exists(defaultConfigFile))
            {
                // Without a default file nothing is copied and the caller finds no settings file.
                File.Copy(defaultConfigFile, targetFileName);
            }
        }

        /// <summary>
        /// Initializes the mappings from the xml file.
        /// </summary>
        /// <param name="settings">Export settings.</param>
        private void InitMappings(JALNENORExportSettings settings)
        {
            foreach (JALNENORExportSettings.MappingsRow mappingRow in settings.Mappings)
            {
                // Rows missing any part of the value identity cannot be resolved and are skipped.
                if (mappingRow.IsValueIDNull() || mappingRow.IsTestStepTypeNull() || mappingRow.IsTypeIDNull())
                    continue;

                //find export type/value
                ExportTypeInfo type = ExportTypeInfo.TypeList.FirstOrDefault(t => (int)t.TestStepType == mappingRow.TestStepType && t.Id == mappingRow.TypeID);
                // Types or values that no longer exist are dropped silently, so stale entries
                // disappear on the next save.
                if (type == null)
                    continue;

                ExportValueBase value = type.Values.FirstOrDefault(v => v.Id == mappingRow.ValueID);
                if (value == null)
                    continue;

                //add value mapping
                MappingDefinition mapping = new MappingDefinition(value);
                this.Mappings.Add(mapping);

                //find jalnenor key, add value mappings
                JALNENORExportSettings.JALNENORKeysRow[] keyRows = mappingRow.GetJALNENORKeysRows();
                foreach (JALNENORExportSettings.JALNENORKeysRow keyRow in keyRows)
                {
                    if (keyRow.IsJALNENORKeyNull())
                        continue;

                    //find jalnenor value, add key mapping
                    ValueInfo jalnenorVal = ValueInfo.CharacteristicValues.FirstOrDefault(v => v.Key == keyRow.JALNENORKey);
                    // Value mappings use only characteristic JALNENOR values; unknown keys are skipped
                    // together with their value mappings.
                    if (jalnenorVal == null)
                        continue;
                    mapping.JALNENORValues.Add(jalnenorVal);

                    //add value mappings for jalnenor key
                    JALNENORExportSettings.ValueMappingRow[] valueMappingRows = keyRow.GetValueMappingRows();
                    foreach (JALNENORExportSettings.ValueMappingRow valueMappingRow in valueMappingRows)
                    {
                        if (valueMappingRow.IsIsTextMappingNull())
                            continue;

                        // A text mapping needs a source text and a list mapping needs a source
                        // list id; incomplete rows are skipped.
                        if (valueMappingRow.IsTextMapping && valueMappingRow.IsSourceValueTextNull())
                            continue;

                        if (!valueMappingRow.IsTextMapping && valueMappingRow.IsSourceValueListNull())
                            continue;

                        if (valueMappingRow.IsTextMapping)
                        {
                            //add text mapping
                            JALNENORPredefinedValue targetVal = null;
                            if (!valueMappingRow.IsTargetValueNull())
                            {
                                // An unknown or missing target id leaves the target empty, which
                                // is saved back as -1.
                                targetVal = jalnenorVal.PredefinedValues.FirstOrDefault(v => v.Id == valueMappingRow.TargetValue);
                            }
                            ValueMappingDefinition valMap = new ValueMappingDefinition()
                            {
                                JALNENORValue = jalnenorVal,
                                SourceValueText = valueMappingRow.SourceValueText,
                                IsTextMapping = true,
                                TargetValue = targetVal
                            };
                            mapping.ValueMappings.Add(valMap);
                        }
                        else
                        {
                            //add source value list
                            IEnumTypeInfo sourceVal = null;
                            // Property values take their list entries from the property
                            // definition; test step values from the enum type of the exported
                            // property.
                            if (value.ValueType == EnumExportValueType.Property)
                            {
                                sourceVal = ((ExportValueProperty)value).PropertyDefinition.ListValues.FirstOrDefault(v => v.Id == valueMappingRow.SourceValueList);
                            }
                            else
                            {
                                ExportValueTestStep export = value as ExportValueTestStep;
                                Type type2 = export.ValueProperty.PropertyType;
                                // When a child property is given, its type supplies the source
                                // values instead of the parent property's type.
                                if (export.ChildProperty != null)
                                {
                                    //get type of child property
                                    type2 = export.ChildProperty.PropertyType;
                                }

                                sourceVal = EnumTypeInfoHelper.GetValuesByType(type2).FirstOrDefault(v => v.Id == valueMappingRow.SourceValueList);
                            }
                            // List mappings whose source entry no longer exists are dropped.
                            if (sourceVal != null)
                            {
                                //add target value
                                JALNENORPredefinedValue targetVal = null;
                                if (!valueMappingRow.IsTargetValueNull())
                                {
                                    targetVal = jalnenorVal.PredefinedValues.FirstOrDefault(v => v.Id == valueMappingRow.TargetValue);
                                }
                                ValueMappingDefinition valMap = new ValueMappingDefinition()
                                {
                                    JALNENORValue = jalnenorVal,
                                    SourceValueList = sourceVal,
                                    TargetValue = targetVal,
                                    IsTextMapping = false
                                };
                                mapping.ValueMappings.Add(valMap);
                            }
                        }
                    }
                }
            }

            //read parameter mapping list from xml file
            this.ParameterMappings.Clear();
            foreach (JALNENORExportSettings.ParameterMappingRow parameterRow in settings.ParameterMapping)
            {
                if (parameterRow.IsMappingIdNull() || parameterRow.IsParameterIdNull())
                    continue;

                //find parameter
                ParameterDefinition parameter = _projectSettings.ParameterDefinitions.FirstOrDefault(p => p.Key == parameterRow.ParameterId);
                if (parameter == null)
                    continue;

                //add parameter mapping
                ParameterMappingDefinition mapping = new ParameterMappingDefinition(parameter);
                this.ParameterMappings.Add(mapping);

                //find jalnenor key
                JALNENORExportSettings.JALNENORKeysRow[] keyRows = parameterRow.GetJALNENORKeysRows();
                foreach (JALNENORExportSettings.JALNENORKeysRow keyRow in keyRows)
                {
                    if (keyRow.IsJALNENORKeyNull())
                        continue;

                    //find jalnenor value, add key mapping
                    ValueInfo jalnenorVal = ValueInfo.DocumentValues.FirstOrDefault(v => v.Key == keyRow.JALNENORKey);
                    if (jalnenorVal == null)
                        continue;
                    mapping.JALNENORValues.Add(jalnenorVal);
                }
            }
        }
    }
}
