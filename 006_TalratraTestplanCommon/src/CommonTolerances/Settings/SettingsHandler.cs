/*
 * Loads, edits and saves common tolerance classes and sets, merging built-in defaults from the
 * installation folder with user definitions from the common settings folder. The constructor calls
 * InitSettings, which reads the defaults first and the user file second. For each file, InitSets
 * runs before the class rows are read, so that class-to-set links can find their sets. Entries
 * from both files share the same two lists and are told apart by BuildIn, so a built-in entry and
 * a user entry may have the same id. Every edit method saves at once, and Save writes only user
 * entries.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Talratra.Units;

namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
	public class SettingsHandler : ICustomSettingsHandler
	{
		/// <summary>
		/// Supplies the value property definitions that filter rows refer to by id.
		/// </summary>
		private Talratra.Testplan.Common.CustomProperties.Settings.SettingsHandler _propertiesSettings;

		public List<ClassDefinition> CommonToleranceClasses { get; private set; } = new List<ClassDefinition>();

		public List<SetDefinition> CommonToleranceSets { get; private set; } = new List<SetDefinition>();

		public const string SETTINGSHANDLER_NAME = "CommonToleranceSettingsHandler";

		/// <summary>
		/// The defaults file under InstallationPath is only read; user changes go to the .settings
		/// file under CommonSettingsPath.
		/// </summary>
		private const string TOLERANCES_DEFAULTSETTINGS_FILENAME = "CommonTolerance.Settings.xml";

		private const string TOLERANCES_USERSETTINGS_FILENAME = "CommonTolerance.settings";

		public SettingsHandler(string commonSettingsPath, string installationPath, Talratra.Testplan.Common.CustomProperties.Settings.SettingsHandler propertiesSettings)
		{
			CommonSettingsPath = commonSettingsPath;
			InstallationPath = installationPath;
			_propertiesSettings = propertiesSettings;

			InitSettings();
		}

		public string CommonSettingsPath { get;  private set; }

		public string InstallationPath { get; private set; }

		public string Name { get { return SETTINGSHANDLER_NAME; } }

		/// <summary>
		/// The order matters: defaults load first, so built-in sets and classes come before user
		/// ones in the lists. A missing file is skipped and adds nothing.
		/// </summary>
		private void InitSettings()
		{
			var file = Path.Combine(InstallationPath, TOLERANCES_DEFAULTSETTINGS_FILENAME);
			InitTolerances(file, true);

			file = Path.Combine(CommonSettingsPath, TOLERANCES_USERSETTINGS_FILENAME);
			InitTolerances(file, false);
		}

		/// <summary>
		/// Sets are read before classes, because class links look up sets by id. A link to an
		/// unknown set, or to a set that InitSets skipped, is dropped, and classes without a name
		/// are skipped.
		/// </summary>
		private void InitTolerances(string filename, bool buildin)
		{
			if (!File.Exists(filename))
				return;

			var settings = new CommonToleranceSettings();
			settings.ReadXml(filename);
			InitSets(settings, buildin);
			foreach (CommonToleranceSettings.ToleranceClassRow classRow in settings.ToleranceClass)
			{
				if (classRow.IsNameNull() || string.IsNullOrEmpty(classRow.Name))
					continue;

				var tolClass = new ClassDefinition(classRow.ID, classRow.Name, buildin);
				CommonToleranceClasses.Add(tolClass);
				var relationRows = classRow.GetClassToSetRows();
				foreach (var relationRow in relationRows)
				{
					// Requiring the same BuildIn flag stops a user class from linking to a
					// built-in set that has the same id, and the other way round.
					var toleranceSet = CommonToleranceSets.FirstOrDefault(s => s.BuildIn == buildin && s.Id == relationRow.SetID);
					if (toleranceSet != null)
						tolClass.Sets.Add(toleranceSet);
				}
			}
		}

		/// <summary>
		/// A set row needs a name, a dimension class and a set type, or it is skipped. An unknown
		/// dimension class falls back to Length through GetByInternalName.
		/// </summary>
		private void InitSets(CommonToleranceSettings settings, bool buildin)
		{
			foreach (CommonToleranceSettings.ToleranceSetRow setRow in settings.ToleranceSet)
			{
				if (setRow.IsNameNull() || setRow.IsDimensionClassNull() || setRow.IsSetTypeNull())
					continue;

				var set = new SetDefinition(setRow.ID, setRow.Name, DimensionClassInfo.GetByInternalName(setRow.DimensionClass), null, SetDefinitionTypeInfo.GetByInternalName(setRow.SetType), buildin);
				// DimensionType is taken only when the active flag is stored and true; otherwise
				// the set keeps Other and false.
				if (!setRow.IsDimensionTypeActiveNull() && setRow.DimensionTypeActive)
				{
					set.DimensionTypeActive = setRow.DimensionTypeActive;
					set.DimensionType = (EnumDimensionType)setRow.DimensionType;
				}
				Unit unit = null;
				// The stored unit is tried first as an identifier and then as a sign. If neither
				// resolves, or no unit is stored, Angle sets default to deg and all other sets to
				// mm.
				if (!setRow.IsUnitNull())
				{
					unit = UnitHandler.Instance.GetUnitByIdentifier(setRow.Unit);
					if (unit == null)
						unit = UnitHandler.Instance.GetUnitBySign(setRow.Unit);
				}
				if (unit == null)
				{
					if (set.DimensionClass.Type == EnumDimensionClass.Angle)
						unit = UnitHandler.Instance.GetUnitByIdentifier("deg");
					else
						unit = UnitHandler.Instance.GetUnitByIdentifier("mm");
				}
				set.Unit = unit;

				var filterRows = setRow.GetPropertyFilterRows();
				foreach (var filterRow in filterRows)
				{
					// A filter row is dropped if it has no property id, or if its id matches no
					// current value property definition.
					if (filterRow.IsPropertyDefinitionIDNull())
						continue;

					var propertyDefinition = _propertiesSettings.ValuePropertyDefinitions.FirstOrDefault(d => d.Id == filterRow.PropertyDefinitionID);
					if (propertyDefinition == null)
						continue;

					// A missing value becomes false for Check and an empty string for Text, while
					// missing numbers and list values stay null; a list id that no longer exists
					// also yields null.
					var valueDefinition = new PropertyFilterDefinition
					{
						PropertyDefinition = propertyDefinition,
						ValueBoolean = filterRow.IsValueBooleanNull() ? false : filterRow.ValueBoolean,
						ValueDouble = filterRow.IsValueDoubleNull() ? (double?)null : filterRow.ValueDouble,
						ValueInteger = filterRow.IsValueIntegerNull() ? (int?)null : filterRow.ValueInteger,
						ValueText = filterRow.IsValueTextNull() ? "" : filterRow.ValueText,
						ValueList = filterRow.IsValueListNull() ? null : propertyDefinition.ListValues.FirstOrDefault(v => v.Id == filterRow.ValueList),
					};
					set.FilterDefinitions.Add(valueDefinition);
				}
				InitDeviationRows(setRow, set);

				CommonToleranceSets.Add(set);
			}
		}

		/// <summary>
		/// Only rows for the set's own type are read: table rows for table-based sets and precision
		/// rows for precision-based ones. Rows with a missing field are skipped.
		/// </summary>
		private void InitDeviationRows(CommonToleranceSettings.ToleranceSetRow setRow, SetDefinition setDefinition)
		{
			switch (setDefinition.DefinitionType.Type)
			{
				case EnumSetDefinitionType.TableBased:
					var tableRows = setRow.GetTableSetRowRows();
					foreach (var tableRow in tableRows)
					{
						if (tableRow.IsDeviationNull() || tableRow.IsMinValueNull() || tableRow.IsMaxValueNull())
							continue;

						// The file stores one symmetric deviation per table row, so LowerDeviation
						// gets its negative and UpperDeviation the value itself; for example, 0.2
						// gives -0.2 and +0.2.
						setDefinition.TableRows.Add(new TableRowDefinition
						{
							MinValue = tableRow.MinValue,
							MaxValue = tableRow.MaxValue,
							LowerDeviation = -tableRow.Deviation,
							UpperDeviation = tableRow.Deviation,
						});
					}
					break;
				case EnumSetDefinitionType.PrecisionBased:
					var precisionRows = setRow.GetPrecisionSetRowRows();
					foreach (var precisionRow in precisionRows)
					{
						if (precisionRow.IsDeviationNull() || precisionRow.IsPrecisionNull())
							continue;

						setDefinition.PrecisionRows.Add(new PrecisionRowDefinition
						{
							Precision = precisionRow.Precision,
							Deviation = precisionRow.Deviation
						});
					}
					break;
			}
		}

		/// <summary>
		/// Removes the class and saves. Because Save skips built-in entries, a deleted built-in
		/// class comes back on the next reload.
		/// </summary>
		public void DeleteClass(ClassDefinition deletedClass)
		{
			CommonToleranceClasses.Remove(deletedClass);
			Save();
		}

		/// <summary>
		/// Unlinks the set from every user class that references its id, then removes the set and
		/// saves. Built-in classes are left as they are, and a deleted built-in set also comes back
		/// on reload.
		/// </summary>
		public void DeleteSet(SetDefinition deletedSet)
		{
			var definitions = CommonToleranceClasses.Where(c => !c.BuildIn && c.Sets.Any(s => s.Id == deletedSet.Id));
			foreach (var def in definitions)
			{
				def.Sets.Remove(deletedSet);
			}
			CommonToleranceSets.Remove(deletedSet);
			Save();
		}

		/// <summary>
		/// Gives the class the next id after the highest user class id, starting at 1, and ignores
		/// built-in ids; for example, user ids 1, 2 and 5 give 6.
		/// </summary>
		public void AddNewClass(ClassDefinition newClass)
		{
			var list = CommonToleranceClasses.Where(s => !s.BuildIn).ToList();
			var newId = list.Count == 0 ? 1 : list.Max(s => s.Id) + 1;
			newClass.Id = newId;
			CommonToleranceClasses.Add(newClass);
			Save();
		}

		/// <summary>
		/// Numbers sets the same way: the highest user set id plus one, or 1 when there are no user
		/// sets.
		/// </summary>
		public void AddNewSet(SetDefinition newSet)
		{
			var list = CommonToleranceSets.Where(s => !s.BuildIn).ToList();
			var newId = list.Count == 0 ? 1 : list.Max(s => s.Id) + 1;
			newSet.Id = newId;
			CommonToleranceSets.Add(newSet);
			Save();
		}

		/// <summary>
		/// Builds a fresh dataset from user entries only and overwrites the user file, so built-in
		/// data is never written back; rows are tied together by SetID and ClassID.
		/// </summary>
		public void Save()
		{
			var settings = new CommonToleranceSettings();
			foreach (var toleranceSet in CommonToleranceSets.Where(s => !s.BuildIn))
			{
				var toleranceSetRow = settings.ToleranceSet.NewToleranceSetRow();
				toleranceSetRow.ID = toleranceSet.Id;
				toleranceSetRow.Name = toleranceSet.Name;
				toleranceSetRow.SetType = toleranceSet.DefinitionType.InternalName;
				toleranceSetRow.DimensionClass = toleranceSet.DimensionClass.InternalName;
				// The unit is stored by its identifier, which InitSets tries first on load.
				toleranceSetRow.Unit = toleranceSet.Unit.Identifier;
				toleranceSetRow.DimensionTypeActive = toleranceSet.DimensionTypeActive;
				toleranceSetRow.DimensionType = (int)toleranceSet.DimensionType;
				settings.ToleranceSet.AddToleranceSetRow(toleranceSetRow);
				foreach (var definition in toleranceSet.FilterDefinitions)
				{
					var filterSetRow = settings.PropertyFilter.NewPropertyFilterRow();
					filterSetRow.SetID = toleranceSet.Id;
					filterSetRow.PropertyDefinitionID = definition.PropertyDefinition.Id;
					// Only the slot that matches the property type is written; an empty integer,
					// float or check slot is stored as 0 or false.
					switch (definition.PropertyDefinition.PropertyType)
					{
						case CustomProperties.EnumPropertyType.Text:
							filterSetRow.ValueText = definition.ValueText;
							break;
						case CustomProperties.EnumPropertyType.Integer:
							filterSetRow.ValueInteger = definition.ValueInteger.GetValueOrDefault();
							break;
						case CustomProperties.EnumPropertyType.Float:
							filterSetRow.ValueDouble = definition.ValueDouble.GetValueOrDefault();
							break;
						case CustomProperties.EnumPropertyType.List:
							filterSetRow.ValueList = definition.ValueList.Id;
							break;
						case CustomProperties.EnumPropertyType.Check:
							filterSetRow.ValueBoolean = definition.ValueBoolean.GetValueOrDefault();
							break;
					}
					settings.PropertyFilter.AddPropertyFilterRow(filterSetRow);
				}

				switch (toleranceSet.DefinitionType.Type)
				{
					case EnumSetDefinitionType.TableBased:
						foreach (var tableRow in toleranceSet.TableRows)
						{
							var tableSetRowRow = settings.TableSetRow.NewTableSetRowRow();
							tableSetRowRow.SetID = toleranceSet.Id;
							tableSetRowRow.MinValue = tableRow.MinValue;
							tableSetRowRow.MaxValue = tableRow.MaxValue;
							// Only UpperDeviation is stored, and on load it becomes a symmetric
							// pair, so a LowerDeviation that differs from its negative is not
							// kept.
							tableSetRowRow.Deviation = tableRow.UpperDeviation;
							settings.TableSetRow.AddTableSetRowRow(tableSetRowRow);
						}
						break;
					case EnumSetDefinitionType.PrecisionBased:
						foreach (var precisionRow in toleranceSet.PrecisionRows)
						{
							var precisionSetRowRow = settings.PrecisionSetRow.NewPrecisionSetRowRow();
							precisionSetRowRow.SetID = toleranceSet.Id;
							precisionSetRowRow.Precision = precisionRow.Precision;
							precisionSetRowRow.Deviation = precisionRow.Deviation;
							settings.PrecisionSetRow.AddPrecisionSetRowRow(precisionSetRowRow);
						}
						break;
				}
			}

			foreach (var tClass in CommonToleranceClasses.Where(c => !c.BuildIn))
			{
				var toleranceClassRow = settings.ToleranceClass.NewToleranceClassRow();
				toleranceClassRow.ID = tClass.Id;
				toleranceClassRow.Name = tClass.Name;
				settings.ToleranceClass.AddToleranceClassRow(toleranceClassRow);
				// Each linked set is written by its id alone.
				foreach (var set in tClass.Sets)
				{
					var classToSetRow = settings.ClassToSet.NewClassToSetRow();
					classToSetRow.ClassID = tClass.Id;
					classToSetRow.SetID = set.Id;
					settings.ClassToSet.AddClassToSetRow(classToSetRow);
				}
			}

			var file = Path.Combine(CommonSettingsPath, TOLERANCES_USERSETTINGS_FILENAME);
			settings.WriteXml(file);
		}

		/// <summary>
		/// Clears both lists before reading the files again, so unsaved in-memory edits are lost
		/// and objects held from before are no longer in the lists.
		/// </summary>
		public void ReloadSettings()
		{
			CommonToleranceClasses.Clear();
			CommonToleranceSets.Clear();
			InitSettings();
		}

		/// <summary>
		/// Copies the user file to the new folder only when a file exists at the old path and none
		/// at the new one, so a file already in the new folder is never overwritten. A failed copy
		/// is ignored, and the reload then reads whatever the new folder holds.
		/// </summary>
		public void UpdateCommonSettingsPath(string newSettingsPath)
		{
			var oldFile = Path.Combine(CommonSettingsPath, TOLERANCES_USERSETTINGS_FILENAME);
			CommonSettingsPath = newSettingsPath;
			var newFile = Path.Combine(CommonSettingsPath, TOLERANCES_USERSETTINGS_FILENAME);
			if (File.Exists(oldFile) && !File.Exists(newFile))
			{
				try
				{
					File.Copy(oldFile, newFile);
				}
				catch (System.Exception)
				{ }
			}
			ReloadSettings();
		}
	}
}
