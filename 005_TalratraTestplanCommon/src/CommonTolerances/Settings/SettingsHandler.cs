/*
 * Loads common tolerance sets and classes into two shared lists from two XML files: built-in
 * defaults under the installation path, then user settings under the common settings path. Sets
 * are read before classes, because class-to-set links are resolved against sets already loaded
 * from the same file. Entries from the defaults file are flagged BuildIn and are never written
 * back. The add and delete methods change the lists and then rewrite the whole user file through
 * Save. ReloadSettings and UpdateCommonSettingsPath clear the lists and build them again from
 * disk.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.Common.Extensions;
using Talratra.Units;

namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
    public class SettingsHandler : ICustomSettingsHandler
    {
        #region constructors

        /// <summary>
        /// Loading happens inside the constructor. propertiesSettings must therefore already hold
        /// its property definitions, because set filters are resolved against them while loading.
        /// </summary>
        public SettingsHandler(string commonSettingsPath, string installationPath, Talratra.Testplan.Common.CustomProperties.Settings.SettingsHandler propertiesSettings)
        {
            CommonSettingsPath = commonSettingsPath;
            InstallationPath = installationPath;
            _propertiesSettings = propertiesSettings;

            InitSettings();
        }
        #endregion

        #region properties

        /// <summary>
        /// Built-in and user entries share these lists, and a built-in entry and a user entry can
        /// have the same Id. Lookups by Id therefore also compare BuildIn.
        /// </summary>
        public List<ClassDefinition> CommonToleranceClasses { get; private set; } = new List<ClassDefinition>();
        public List<SetDefinition> CommonToleranceSets { get; private set; } = new List<SetDefinition>();

        private Talratra.Testplan.Common.CustomProperties.Settings.SettingsHandler _propertiesSettings;

        public string CommonSettingsPath { get; private set; }
        public string InstallationPath { get; private set; }
        #endregion

        #region methods

        private void InitSettings()
        {
            // Defaults load first, then the user file, so user entries follow built-in ones in
            // both lists.
            string commonSettingsFile = Path.Combine(InstallationPath, TOLERANCES_DEFAULTSETTINGS_FILENAME);
            InitTolerances(commonSettingsFile, true);

            commonSettingsFile = Path.Combine(CommonSettingsPath, TOLERANCES_USERSETTINGS_FILENAME);
            InitTolerances(commonSettingsFile, false);
        }

        private void InitTolerances(string filename, bool buildin)
        {
            // A missing file loads nothing and leaves the lists as they are.
            if (!File.Exists(filename)) { return; }

            var toleranceSettings = new CommonToleranceSettings();
            toleranceSettings.ReadXml(filename);

            // Sets must be loaded before the class loop below, because relation rows look up their
            // sets in CommonToleranceSets.
            InitSets(toleranceSettings, buildin);
            foreach (var classRow in toleranceSettings.ToleranceClass)
            {
                // A class row without a name is skipped together with all its set links.
                if (classRow.IsNameNull() || string.IsNullOrEmpty(classRow.Name))
                {
                    continue;
                }
                ClassDefinition definition = new ClassDefinition(classRow.ID, classRow.Name, buildin);
                CommonToleranceClasses.Add(definition);

                foreach (var relationRow in classRow.GetClassToSetRows())
                {
                    // Matching BuildIn keeps a user class that links to SetID 3 on the user set 3,
                    // never on a built-in set 3. A link whose set is not found is dropped.
                    var set = CommonToleranceSets.FirstOrDefault(s => s.BuildIn == buildin && s.Id == relationRow.SetID);
                    if (set != null)
                    {
                        definition.Sets.Add(set);
                    }
                }
            }
        }

        private void InitSets(CommonToleranceSettings settings, bool buildin)
        {
            foreach (var setRow in settings.ToleranceSet)
            {
                // A set row missing its name, dimension class or set type is skipped.
                if (setRow.IsNameNull() || setRow.IsDimensionClassNull() || setRow.IsSetTypeNull()) { continue; }

                // An unknown dimension class name falls back to Length. An unknown set type leaves
                // DefinitionType null. The unit starts as null and is resolved below.
                var definition = new SetDefinition(setRow.ID, setRow.Name, DimensionClassInfo.GetByInternalName(setRow.DimensionClass), null, SetDefinitionTypeInfo.GetByInternalName(setRow.SetType), buildin);
                // DimensionType is taken only when the active flag is present and true; otherwise
                // the set keeps false and Other.
                if (!setRow.IsDimensionTypeActiveNull() && setRow.DimensionTypeActive)
                {
                    definition.DimensionTypeActive = setRow.DimensionTypeActive;
                    definition.DimensionType = (EnumDimensionType) setRow.DimensionType;
                }
                Unit unit = null;
                // The stored unit text is tried first as a unit identifier, then as a unit sign.
                if (!setRow.IsUnitNull())
                {
                    unit = UnitHandler.Instance.GetUnitByIdentifier(setRow.Unit);
                    if (unit == null)
                    {
                        unit = UnitHandler.Instance.GetUnitBySign(setRow.Unit);
                    }
                }
                // When there is no unit text or it matches no unit, Angle sets get "deg" and every
                // other class gets "mm". For example, a Length set without a Unit ends up in mm.
                if (unit == null)
                {
                    if (definition.DimensionClass.Type == EnumDimensionClass.Angle)
                    {
                        unit = UnitHandler.Instance.GetUnitByIdentifier("deg");
                    }
                    else
                    {
                        unit = UnitHandler.Instance.GetUnitByIdentifier("mm");
                    }
                }
                definition.Unit = unit;

                foreach (var filterRow in setRow.GetPropertyFilterRows())
                {
                    // Filters without a property ID, or whose ID is not among the value property
                    // definitions, are dropped.
                    if (filterRow.IsPropertyDefinitionIDNull())
                    {
                        continue;
                    }
                    var propDefinition = _propertiesSettings.ValuePropertyDefinitions.FirstOrDefault(d => d.Id == filterRow.PropertyDefinitionID);
                    if (propDefinition == null)
                    {
                        continue;
                    }
                    // A list value is looked up by Id among the property's own list values and
                    // stays null if that Id is not found there.
                    PropertyFilterDefinition filterDefinition = new PropertyFilterDefinition()
                    {
                        PropertyDefinition = propDefinition,
                        ValueBoolean = !filterRow.IsValueBooleanNull() && filterRow.ValueBoolean,
                        ValueDouble = filterRow.IsValueDoubleNull() ? null : (double?) filterRow.ValueDouble,
                        ValueInteger = filterRow.IsValueIntegerNull() ? null : (int?) filterRow.ValueInteger,
                        ValueText = filterRow.IsValueTextNull() ? "" : filterRow.ValueText,
                        ValueList = filterRow.IsValueListNull() ? null : propDefinition.ListValues.FirstOrDefault(v => v.Id == filterRow.ValueList)
                    };

                    definition.FilterDefinitions.Add(filterDefinition);
                }

                InitDeviationRows(setRow, definition);

                CommonToleranceSets.Add(definition);
            }
        }

        private void InitDeviationRows(CommonToleranceSettings.ToleranceSetRow setRow, SetDefinition setDefinition)
        {
            // Only rows of the set's own kind are read, so table rows stored for a precision-based
            // set are ignored.
            EnumSetDefinitionType type = setDefinition.DefinitionType.Type;
            switch (type)
            {
                case EnumSetDefinitionType.TableBased:
                    foreach (var row in setRow.GetTableSetRowRows())
                    {
                        // Table rows store one symmetric deviation. A Deviation of 0.2 loads as
                        // LowerDeviation -0.2 and UpperDeviation 0.2.
                        if (row.IsDeviationNull() || row.IsMinValueNull() || row.IsMaxValueNull())
                        {
                            continue;
                        }
                        setDefinition.TableRows.Add(new TableRowDefinition()
                        {
                            MinValue = row.MinValue,
                            MaxValue = row.MaxValue,
                            LowerDeviation = -row.Deviation,
                            UpperDeviation = row.Deviation
                        });
                    }
                    break;
                case EnumSetDefinitionType.PrecisionBased:
                    foreach (var row in setRow.GetPrecisionSetRowRows())
                    {
                        // Precision rows missing either value are skipped.
                        if (row.IsDeviationNull() || row.IsPrecisionNull())
                        {
                            continue;
                        }
                        setDefinition.PrecisionRows.Add(new PrecisionRowDefinition()
                        {
                            Precision = row.Precision,
                            Deviation = row.Deviation
                        });
                    }
                    break;

            }
        }

        /// <summary>
        /// Save writes only user classes and the defaults file is unchanged, so a deleted built-in
        /// class comes back on the next reload.
        /// </summary>
        public void DeleteClass(ClassDefinition deletedClass)
        {
            CommonToleranceClasses.Remove(deletedClass);
            Save();
        }

        public void DeleteSet(SetDefinition deletedSet)
        {
            // User classes that hold a set with the deleted set's Id drop that set before the set
            // itself is removed. This way the saved ClassToSet rows no longer point to it.
            foreach (var classDefinition in CommonToleranceClasses.Where(c => !c.BuildIn && c.Sets.Any(s => s.Id == deletedSet.Id)))
            {
                classDefinition.Sets.Remove(deletedSet);
            }
            CommonToleranceSets.Remove(deletedSet);
            Save();
        }

        public void AddNewClass(ClassDefinition newClass)
        {
            List<ClassDefinition> notbuildinClasses = CommonToleranceClasses.Where(s => !s.BuildIn).ToList();
            // The new Id is one more than the highest user Id, or 1 when there are no user
            // classes; built-in Ids are not counted. For example, user Ids 1, 2 and 5 give 6, and
            // a gap left by a deletion is not reused.
            int id = notbuildinClasses.Count == 0 ? 1 : notbuildinClasses.Max(s => s.Id) + 1;
            newClass.Id = id;
            CommonToleranceClasses.Add(newClass);
            Save();
        }

        public void AddNewSet(SetDefinition newSet)
        {
            List<SetDefinition> notbuildinSets = CommonToleranceSets.Where(s => !s.BuildIn).ToList();
            // Sets are numbered the same way as classes, counting only user sets.
            int id = notbuildinSets.Count == 0 ? 1 : notbuildinSets.Max(s => s.Id) + 1;
            newSet.Id = id;
            CommonToleranceSets.Add(newSet);
            Save();
        }

        public void Save()
        {
            // A fresh data set is built from user entries only and then overwrites the user file,
            // so built-in entries are never stored there.
            CommonToleranceSettings settings = new CommonToleranceSettings();

            foreach (var setDefinition in CommonToleranceSets.Where(s => !s.BuildIn))
            {
                var setRow = settings.ToleranceSet.NewToleranceSetRow();
                setRow.ID = setDefinition.Id;
                setRow.Name = setDefinition.Name;
                setRow.SetType = setDefinition.DefinitionType.InternalName;
                setRow.DimensionClass = setDefinition.DimensionClass.InternalName;
                // Storing the identifier means that on reload the identifier lookup finds the unit
                // before the sign lookup is tried.
                setRow.Unit = setDefinition.Unit.Identifier;
                setRow.DimensionTypeActive = setDefinition.DimensionTypeActive;
                setRow.DimensionType = (int) setDefinition.DimensionType;
                settings.ToleranceSet.AddToleranceSetRow(setRow);

                foreach (var filterDefinition in setDefinition.FilterDefinitions)
                {
                    var filterRow = settings.PropertyFilter.NewPropertyFilterRow();
                    filterRow.SetID = setDefinition.Id;
                    filterRow.PropertyDefinitionID = filterDefinition.PropertyDefinition.Id;
                    // Only the value column that matches the property type is written. A missing
                    // integer or double is saved as 0 and a missing boolean as false.
                    switch (filterDefinition.PropertyDefinition.PropertyType)
                    {
                        case EnumPropertyType.Text:
                            filterRow.ValueText = filterDefinition.ValueText;
                            break;
                        case EnumPropertyType.Integer:
                            filterRow.ValueInteger = filterDefinition.ValueInteger ?? 0;
                            break;
                        case EnumPropertyType.Float:
                            filterRow.ValueDouble = filterDefinition.ValueDouble ?? 0;
                            break;
                        case EnumPropertyType.List:
                            filterRow.ValueList = filterDefinition.ValueList.Id;
                            break;
                        case EnumPropertyType.Check:
                            filterRow.ValueBoolean = filterDefinition.ValueBoolean ?? false;
                            break;
                    }
                    settings.PropertyFilter.AddPropertyFilterRow(filterRow);
                }

                switch (setDefinition.DefinitionType.Type)
                {
                    case EnumSetDefinitionType.TableBased:
                        foreach (var tableRow in setDefinition.TableRows)
                        {
                            var row = settings.TableSetRow.NewTableSetRowRow();
                            row.SetID = setDefinition.Id;
                            row.MinValue = tableRow.MinValue;
                            row.MaxValue = tableRow.MaxValue;
                            // Only UpperDeviation is stored. Reloading rebuilds LowerDeviation as
                            // its negative, so a row with -0.1 and 0.3 comes back as -0.3 and 0.3.
                            row.Deviation = tableRow.UpperDeviation;
                            settings.TableSetRow.AddTableSetRowRow(row);
                        }
                        break;
                    case EnumSetDefinitionType.PrecisionBased:
                        foreach (var precisinRow in setDefinition.PrecisionRows)
                        {
                            var row = settings.PrecisionSetRow.NewPrecisionSetRowRow();
                            row.SetID = setDefinition.Id;
                            row.Precision = precisinRow.Precision;
                            row.Deviation = precisinRow.Deviation;
                            settings.PrecisionSetRow.AddPrecisionSetRowRow(row);
                        }
                        break;
                }
            }

            // Links store only the set Id. On reload a link resolves only to a set with the same
            // BuildIn flag as its class, so a user class keeps only its links to user sets.
            foreach (var classDefinition in CommonToleranceClasses.Where(c => !c.BuildIn))
            {
                var classRow = settings.ToleranceClass.NewToleranceClassRow();
                classRow.ID = classDefinition.Id;
                classRow.Name = classDefinition.Name;
                settings.ToleranceClass.AddToleranceClassRow(classRow);

                foreach (var setDefinition in classDefinition.Sets)
                {
                    var relationRow = settings.ClassToSet.NewClassToSetRow();
                    relationRow.ClassID = classDefinition.Id;
                    relationRow.SetID = setDefinition.Id;
                    settings.ClassToSet.AddClassToSetRow(relationRow);
                }
            }
            string filename = Path.Combine(CommonSettingsPath, TOLERANCES_USERSETTINGS_FILENAME);
            settings.WriteXml(filename);
        }

        /// <summary>
        /// InitSettings creates new objects, so definitions that callers held before the reload are
        /// no longer in the lists afterwards.
        /// </summary>
        public void ReloadSettings()
        {
            CommonToleranceClasses.Clear();
            CommonToleranceSets.Clear();
            InitSettings();
        }

        public void UpdateCommonSettingsPath(string newSettingsPath)
        {
            // The old file is copied only when the new location has no file yet, so an existing
            // file there is kept. Copy errors are swallowed, and the settings are then reloaded
            // from the new path.
            string oldFilename = Path.Combine(CommonSettingsPath, TOLERANCES_USERSETTINGS_FILENAME);

            CommonSettingsPath = newSettingsPath;
            string newFilename = Path.Combine(CommonSettingsPath, TOLERANCES_USERSETTINGS_FILENAME);

            if (File.Exists(oldFilename) && !File.Exists(newFilename))
            {
                //Alten Pfad nach neuen Kopieren wenn neuer noch nicht existiert und alter Existiert
                try
                {
                    File.Copy(oldFilename, newFilename);
                }
                catch (Exception)
                {
                    //Ignore Errors
                }
            }

            ReloadSettings();
        }

        #endregion

        #region size constants

        public const string SETTINGSHANDLER_NAME = "CommonToleranceSettingsHandler";
        /// <summary>
        /// The user file and the defaults file have different names, and each is looked for in its
        /// own directory.
        /// </summary>
        private const string TOLERANCES_USERSETTINGS_FILENAME = "CommonTolerance.settings";
        private const string TOLERANCES_DEFAULTSETTINGS_FILENAME = "CommonTolerance.Settings.xml";
        #endregion

        #region ICustomSettingsHandler Members

        public string Name
        {
            get { return SETTINGSHANDLER_NAME; }
        }
        #endregion

    }
}
