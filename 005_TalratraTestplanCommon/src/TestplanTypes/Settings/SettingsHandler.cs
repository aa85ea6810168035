/*
 * Loads, holds and saves the list of test plan types and the symbol definitions they point to,
 * stored as XML in a fixed-name file under CommonSettingsPath. Construction and ReloadSettings
 * clear both lists and refill them from the file, or from the default type when no file exists.
 * Symbols are read first because type rows refer to them by SymbolId. Older type rows that have no
 * SymbolId carry their own Stamp columns, which are turned into shared symbols. Tolerance classes
 * and property default values are resolved by name or Id against the two other settings handlers
 * passed to the constructor. Save writes both lists back and raises TestplanTypesChanged.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.CustomProperties.Settings;
using Talratra.Testplan.Common.Properties;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Talratra.Testplan.Common.TestplanTypes.Settings
{
    public class SettingsHandler : ICustomSettingsHandler
    {
        public static string SETTINGSHANDLER_NAME = "TestplanTypeSettingsHandler";
        private const string SETTINGS_FILENAME = "TestplanType.settings";

        /// <summary>
        /// Subscribers are told after a successful Save and after every ReloadSettings, so they can
        /// re-read TestplanTypes and Symbols.
        /// </summary>
        public delegate void TestplanTypesChangedHandler();
        public event TestplanTypesChangedHandler TestplanTypesChanged;

        /// <summary>
        /// Both lists are cleared and refilled in place and never reassigned, so references held by
        /// callers stay current after a reload.
        /// </summary>
        public List<TestplanType> TestplanTypes { get; private set; } = new List<TestplanType>();
        public List<SymbolDefinition> Symbols { get; private set; } = new List<SymbolDefinition>();
        private TestplanType _defaultTestplanType;

        private CommonTolerances.Settings.SettingsHandler _commonToleranceSettings;
        private CustomProperties.Settings.SettingsHandler _customPropertiesSettings;

        /// <summary>
        /// Set while loading when a legacy type row produced a symbol that was not yet in Symbols;
        /// a set flag makes InitTestplanTypes write the file back in the new layout.
        /// </summary>
        private bool _isSaveRequired;

        public SettingsHandler(string commonSettingsPath, TestplanType defaultTestplanType, CommonTolerances.Settings.SettingsHandler commonToleranceSettings, CustomProperties.Settings.SettingsHandler customPropertiesSettings)
        {
            CommonSettingsPath = commonSettingsPath;
            _defaultTestplanType = defaultTestplanType;
            // A default symbol without a shape gets Circle here, so Save can read
            // SymbolType.SymbolType from it without a null check.
            if (_defaultTestplanType.SymbolDefinition.SymbolType == null)
            {
                _defaultTestplanType.SymbolDefinition.SymbolType = SymbolTypeInfo.GetByType(EnumSymbolType.Circle);
            }
            _commonToleranceSettings = commonToleranceSettings;
            _customPropertiesSettings = customPropertiesSettings;
            // Runs before any handler can subscribe, so the TestplanTypesChanged raised by a
            // first-time Save inside it reaches no one.
            InitTestplanTypes();
        }

        public string Name { get { return SETTINGSHANDLER_NAME; } }
        public string CommonSettingsPath { get; private set; }

        /// <summary>
        /// Moves the settings to another folder, carrying the old file over only when the target
        /// has none, so a file already at the target wins over the old one.
        /// </summary>
        public void UpdateCommonSettingsPath(string newSettingsPath)
        {
            string oldFile = Path.Combine(CommonSettingsPath, SETTINGS_FILENAME);
            CommonSettingsPath = newSettingsPath;
            string newFile = Path.Combine(CommonSettingsPath, SETTINGS_FILENAME);
            if (File.Exists(oldFile) && !File.Exists(newFile))
            {
                // A failed copy is ignored; the reload below then creates a default file at the
                // new path if none is there.
                try
                {
                    File.Copy(oldFile, newFile);
                }
                catch (Exception)
                {
                }
            }
            ReloadSettings();
        }

        public void Save()
        {
            // Builds a fresh data set from the in-memory lists and overwrites the whole file, so
            // anything removed from the lists disappears from disk.
            string settingsFile = Path.Combine(CommonSettingsPath, SETTINGS_FILENAME);

            TestplanTypeSettings settings = new TestplanTypeSettings();
            TestplanTypeSettings.TestplanTypesRow typeRow;
            foreach (TestplanType type in TestplanTypes)
            {
                typeRow = settings.TestplanTypes.NewTestplanTypesRow();
                typeRow.DisplayName = type.DisplayName;
                typeRow.Layer = type.Layer;
                typeRow.Key = type.Key;
                // Types store only a reference to their symbol; the symbol's own settings go into
                // the Symbols table written below.
                typeRow.SymbolId = type.SymbolDefinition.Id;
                typeRow.AddToleranceClass = type.AddToleranceClass;
                // The tolerance class name is written only when the flag is set, so a type without
                // one leaves that column empty.
                if (type.AddToleranceClass)
                {
                    typeRow.DefaultToleranceClass = type.DefaultToleranceClass.Name;
                }
                settings.TestplanTypes.Rows.Add(typeRow);
            }
            foreach (SymbolDefinition s in Symbols)
            {
                TestplanTypeSettings.SymbolsRow symbolRow = settings.Symbols.NewSymbolsRow();
                symbolRow.Id = s.Id;
                symbolRow.DisplayName = s.DisplayName;
                symbolRow.SymbolType = (int)s.SymbolType.SymbolType;
                symbolRow.Color = s.Color.ToArgb();
                symbolRow.Radius = s.Radius;
                symbolRow.FontSize = s.FontSize;
                symbolRow.OffsetX = s.OffsetX;
                symbolRow.OffsetY = s.OffsetY;
                symbolRow.CreateArrow = s.CreateArrow;
                symbolRow.FillArrow = s.FillArrow;
                symbolRow.LineDistance = s.LineDistance;
                // Each symbol row is added before its default value rows, which point back to it
                // by SymbolId.
                settings.Symbols.AddSymbolsRow(symbolRow);

                foreach (PropertyDefaultValue v in s.DefaultValues)
                {
                    TestplanTypeSettings.DefaultValuesRow defaultRow = settings.DefaultValues.NewDefaultValuesRow();
                    defaultRow.SymbolId = s.Id;
                    defaultRow.DefinitionId = v.PropertyDefinition.Id;
                    // Only the column that matches the property type is filled and the others stay
                    // empty; loading reads the same single column. A List value without a
                    // selection leaves ListValue empty, and loading then drops that default value.
                    switch (v.PropertyDefinition.PropertyType)
                    {
                        case EnumPropertyType.Text:
                            defaultRow.StringValue = v.StringValue;
                            break;
                        case EnumPropertyType.Integer:
                            defaultRow.IntValue = v.IntegerValue;
                            break;
                        case EnumPropertyType.Float:
                            defaultRow.FloatValue = v.FloatValue;
                            break;
                        case EnumPropertyType.List:
                            if (v.ListValue.HasValue) defaultRow.ListValue = v.ListValue.Value;
                            break;
                        case EnumPropertyType.Check:
                            defaultRow.BoolValue = v.CheckValue;
                            break;
                    }
                    settings.DefaultValues.AddDefaultValuesRow(defaultRow);
                }
            }
            // If writing throws, the event below is not raised and the exception goes to the
            // caller.
            settings.WriteXml(settingsFile);

            if (TestplanTypesChanged != null)
            {
                TestplanTypesChanged();
            }
        }

        /// <summary>
        /// Returns the first letter from A to Z that no type uses as its Key, ignoring case.
        /// Example: with keys "a" and "B" taken, the loop checks 65 ('A'), then 66 ('B'), and
        /// returns "C" from 67. If all 26 letters are taken, the loop ends and returns "Z".
        /// </summary>
        public string GetNextTestplanTypeKey()
        {
            string key = "";
            for (int i = 65; i <= 90; i++)
            {
                key = Convert.ToChar(i).ToString();
                if (TestplanTypes.Count(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase)) == 0)
                {
                    break;
                }
            }
            return key;
        }

        public void ReloadSettings()
        {
            InitTestplanTypes();
            if (TestplanTypesChanged != null)
            {
                TestplanTypesChanged();
            }
        }

        private void InitTestplanTypes()
        {
            // Both lists are emptied before reading, so a reload never mixes old and new entries.
            TestplanTypes.Clear();
            Symbols.Clear();
            string settingsFile = Path.Combine(CommonSettingsPath, SETTINGS_FILENAME);
            // With no file, the default type and its symbol become the only entries, and Save
            // creates the file from them. A failed write is ignored, so the defaults still apply
            // in memory.
            if (!File.Exists(settingsFile))
            {
                TestplanTypes.Add(_defaultTestplanType);
                Symbols.Add(_defaultTestplanType.SymbolDefinition);
                try
                {
                    Save();
                }
                catch (Exception)
                {
                }
                return;
            }

            InitTestplanTypes(settingsFile);
            // Writes the file back in the current layout after a legacy file was converted. Write
            // failures are ignored, as above.
            if (_isSaveRequired)
            {
                try
                {
                    Save();
                }
                catch (Exception)
                {
                }
            }
        }

        private void InitTestplanTypes(string filename)
        {
            TestplanTypeSettings settings = new TestplanTypeSettings();
            settings.ReadXml(filename);
            // Symbols must be in place before the type rows are read, because each type row is
            // matched to a symbol by Id.
            InitSymbols(settings);
            foreach (TestplanTypeSettings.TestplanTypesRow typeRow in settings.TestplanTypes)
            {
                // Rows without a DisplayName or Layer are skipped completely and do not appear in
                // TestplanTypes.
                if (!typeRow.IsDisplayNameNull() && !typeRow.IsLayerNull())
                {
                    TestplanType t = new TestplanType();
                    t.DisplayName = typeRow.DisplayName;
                    t.Layer = typeRow.Layer;
                    if (!typeRow.IsKeyNull())
                    {
                        t.Key = typeRow.Key;
                    }
                    // A tolerance class is attached only when the flag is set, a name is stored,
                    // and that name matches a known common class, ignoring case. If no class
                    // matches, AddToleranceClass is not set to true.
                    if (!typeRow.IsAddToleranceClassNull() && typeRow.AddToleranceClass && !typeRow.IsDefaultToleranceClassNull())
                    {
                        ClassDefinition def = _commonToleranceSettings.CommonToleranceClasses.FirstOrDefault(c => string.Equals(c.Name, typeRow.DefaultToleranceClass, StringComparison.OrdinalIgnoreCase));
                        if (def != null)
                        {
                            t.AddToleranceClass = true;
                            t.DefaultToleranceClass = def;
                        }
                    }
                    SymbolDefinition symbol = null;
                    // A missing SymbolId marks an older row that keeps its symbol settings in
                    // Stamp columns. Identical legacy symbols are merged through IsEqual, so
                    // several types with the same stamp share one symbol, and only new ones mark
                    // the file for saving.
                    if (typeRow.IsSymbolIdNull())
                    {
                        symbol = GetSymbolDefinition(typeRow);
                        var existing = Symbols.FirstOrDefault(s => s.IsEqual(symbol));
                        if (existing != null)
                        {
                            symbol = existing;
                        }
                        else
                        {
                            Symbols.Add(symbol);
                            _isSaveRequired = true;
                        }
                    }
                    else
                    {
                        // The Id is matched ignoring case. An Id with no loaded symbol, for
                        // example because its row was dropped as incomplete, gives null and falls
                        // through to the default below.
                        symbol = Symbols.FirstOrDefault(s => string.Equals(s.Id, typeRow.SymbolId, StringComparison.OrdinalIgnoreCase));
                    }
                    // An unresolved symbol falls back to the default one. The default is added to
                    // Symbols at most once, so Save writes it and the stored Id resolves on the
                    // next load.
                    if (symbol == null)
                    {
                        if (!Symbols.Any(s => string.Equals(s.Id, _defaultTestplanType.SymbolDefinition.Id, StringComparison.OrdinalIgnoreCase)))
                        {
                            Symbols.Add(_defaultTestplanType.SymbolDefinition);
                        }
                        symbol = _defaultTestplanType.SymbolDefinition;
                    }
                    t.SymbolDefinition = symbol;

                    TestplanTypes.Add(t);
                }
            }
        }

        /// <summary>
        /// Builds a symbol for a legacy type row. It starts from the default symbol's Clone() and
        /// overrides each value whose Stamp column is filled. The shape defaults to Circle, and the
        /// display name is always taken from the shape, not from the row.
        /// </summary>
        private SymbolDefinition GetSymbolDefinition(TestplanTypeSettings.TestplanTypesRow typeRow)
        {
            SymbolDefinition symbol = _defaultTestplanType.SymbolDefinition.Clone();
            SymbolTypeInfo type = SymbolTypeInfo.GetByType(EnumSymbolType.Circle);
            if (!typeRow.IsStampSymbolTypeNull())
            {
                type = SymbolTypeInfo.GetByType((EnumSymbolType)typeRow.StampSymbolType);
            }
            symbol.SymbolType = type;
            symbol.DisplayName = type.DisplayName;
            if (!typeRow.IsStampColorNull())
            {
                symbol.Color = System.Drawing.Color.FromArgb(typeRow.StampColor);
            }
            if (!typeRow.IsStampRadiusNull())
            {
                symbol.Radius = typeRow.StampRadius;
            }
            if (!typeRow.IsStampFontSizeNull())
            {
                symbol.FontSize = typeRow.StampFontSize;
            }
            if (!typeRow.IsStampOffsetXNull())
            {
                symbol.OffsetX = typeRow.StampOffsetX;
            }
            if (!typeRow.IsStampOffsetYNull())
            {
                symbol.OffsetY = typeRow.StampOffsetY;
            }
            if (!typeRow.IsStampCreateArrowNull())
            {
                symbol.CreateArrow = typeRow.StampCreateArrow;
            }
            if (!typeRow.IsStampFillArrowNull())
            {
                symbol.FillArrow = typeRow.StampFillArrow;
            }
            if (!typeRow.IsStampLineDistanceNull())
            {
                symbol.LineDistance = typeRow.StampLineDistance;
            }
            return symbol;
        }

        private void InitSymbols(TestplanTypeSettings settings)
        {
            foreach (TestplanTypeSettings.SymbolsRow row in settings.Symbols)
            {
                // Only complete symbol rows are loaded; a row missing any column is dropped, and
                // types that refer to it get the default symbol.
                if (!row.IsIdNull() && !row.IsDisplayNameNull() && !row.IsColorNull() &&
                    !row.IsRadiusNull() && !row.IsFontSizeNull() &&
                    !row.IsOffsetXNull() && !row.IsOffsetYNull() && !row.IsCreateArrowNull() && !row.IsFillArrowNull() &&
                    !row.IsLineDistanceNull() && !row.IsSymbolTypeNull())
                {

                    SymbolDefinition symbol = new SymbolDefinition();
                    symbol.Id = row.Id;
                    symbol.DisplayName = row.DisplayName;
                    symbol.SymbolType = SymbolTypeInfo.GetByType((EnumSymbolType)row.SymbolType);
                    symbol.Color = System.Drawing.Color.FromArgb(row.Color);
                    symbol.Radius = row.Radius;
                    symbol.FontSize = row.FontSize;
                    symbol.OffsetX = row.OffsetX;
                    symbol.OffsetY = row.OffsetY;
                    symbol.CreateArrow = row.CreateArrow;
                    symbol.FillArrow = row.FillArrow;
                    symbol.LineDistance = row.LineDistance;
                    Symbols.Add(symbol);

                    // These are the default value rows linked to this symbol row by SymbolId.
                    var values = row.GetDefaultValuesRows();
                    foreach (TestplanTypeSettings.DefaultValuesRow valueRow in values)
                    {
                        if (!valueRow.IsDefinitionIdNull())
                        {
                            // Definitions are matched by Id against the common custom properties;
                            // values for unknown definitions are dropped.
                            PropertyDefinition def = _customPropertiesSettings.CommonPropertyDefinitions.FirstOrDefault(p => p.Id == valueRow.DefinitionId);
                            if (def != null)
                            {
                                PropertyDefaultValue defaultValue = new PropertyDefaultValue();
                                defaultValue.PropertyDefinition = def;
                                switch (def.PropertyType)
                                {
                                    case EnumPropertyType.Text:
                                        if (!valueRow.IsStringValueNull())
                                        {
                                            defaultValue.StringValue = valueRow.StringValue;
                                        }
                                        else
                                        {
                                            // This continue applies to the enclosing foreach, not
                                            // the switch, so a value row without its typed column
                                            // is skipped before the value is added to the symbol.
                                            continue;
                                        }
                                        break;
                                    case EnumPropertyType.Integer:
                                        if (!valueRow.IsIntValueNull())
                                        {
                                            defaultValue.IntegerValue = valueRow.IntValue;
                                        }
                                        else
                                        {
                                            continue;
                                        }
                                        break;
                                    case EnumPropertyType.Float:
                                        if (!valueRow.IsFloatValueNull())
                                        {
                                            defaultValue.FloatValue = valueRow.FloatValue;
                                        }
                                        else
                                        {
                                            continue;
                                        }
                                        break;
                                    case EnumPropertyType.List:
                                        if (!valueRow.IsListValueNull())
                                        {
                                            // A stored list entry that is no longer among the
                                            // definition's ListValues is replaced by the Id of its
                                            // undefined value.
                                            if (!def.ListValues.Any(v => v.Id == valueRow.ListValue))
                                            {
                                                defaultValue.ListValue = def.ListValues.FirstOrDefault(v => v.IsUndefinedValue).Id;
                                            }
                                            else
                                            {
                                                defaultValue.ListValue = valueRow.ListValue;
                                            }
                                        }
                                        else
                                        {
                                            continue;
                                        }
                                        break;
                                    case EnumPropertyType.Check:
                                        if (!valueRow.IsBoolValueNull())
                                        {
                                            defaultValue.CheckValue = valueRow.BoolValue;
                                        }
                                        else
                                        {
                                            continue;
                                        }
                                        break;
                                }
                                symbol.DefaultValues.Add(defaultValue);
                            }
                        }
                    }
                }
            }
        }
    }
}
