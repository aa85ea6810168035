/*
 * Describes one property filter of a tolerance set: the property it tests and a value in the typed
 * slot that matches that property's type. Clone copies every slot, and the copy shares the
 * PropertyDefinition and ValueList references.
 */
using Talratra.Testplan.Common.CustomProperties;

namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
	public class PropertyFilterDefinition
	{
		public PropertyDefinition PropertyDefinition { get; set; }

		public double? ValueDouble { get; set; }

		public int? ValueInteger { get; set; }

		public string ValueText { get; set; }

		public bool? ValueBoolean { get; set; }

		public ListValueDefinition ValueList { get; set; }

		public PropertyFilterDefinition Clone()
		{
			return new PropertyFilterDefinition
			{
				PropertyDefinition = PropertyDefinition,
				ValueBoolean = ValueBoolean,
				ValueDouble = ValueDouble,
				ValueInteger = ValueInteger,
				ValueList = ValueList,
				ValueText = ValueText
			};
		}
	}
}
