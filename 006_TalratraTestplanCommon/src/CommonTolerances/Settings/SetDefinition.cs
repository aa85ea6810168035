/*
 * Defines one common tolerance set: its dimension class, unit and set type, plus the filters and
 * deviation rows that belong to it. The filter and row lists start empty and can be filled but not
 * replaced. BuildIn marks sets read from the installation defaults, which SettingsHandler leaves
 * out when it saves user sets and numbers new ones.
 */
using System.Collections.Generic;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.TestStep;
using Talratra.Units;

namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
	public class SetDefinition
	{
		/// <summary>
		/// Other is the default; SettingsHandler reads a stored DimensionType only when
		/// DimensionTypeActive is set.
		/// </summary>
		public EnumDimensionType DimensionType { get; set; } = EnumDimensionType.Other;

		public List<PropertyFilterDefinition> FilterDefinitions { get; private set; } = new List<PropertyFilterDefinition>();

		public List<TableRowDefinition> TableRows { get; private set; } = new List<TableRowDefinition>();

		public List<PrecisionRowDefinition> PrecisionRows { get; private set; } = new List<PrecisionRowDefinition>();

		public SetDefinition(int id, string name, DimensionClassInfo dimensionClass, Unit unit, SetDefinitionTypeInfo definitionType, bool buildIn)
		{
			Id = id;
			Name = name;
			DimensionClass = dimensionClass;
			Unit = unit;
			DefinitionType = definitionType;
			BuildIn = buildIn;
		}

		public int Id { get; set; }

		public string Name { get; set; }

		public DimensionClassInfo DimensionClass { get; set; }

		public bool DimensionTypeActive { get; set; }

		public SetDefinitionTypeInfo DefinitionType { get; set; }

		public Unit Unit { get; set;}

		public bool BuildIn { get; set; }
	}
}
