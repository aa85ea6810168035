/*
 * Holds one property filter of a tolerance set: a property definition and one value to compare it
 * with. SettingsHandler.Save writes only the value field that matches the property's type; the
 * other fields are ignored.
 */
using Talratra.Testplan.Common.CustomProperties;


namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
    public class PropertyFilterDefinition
    {
        public PropertyDefinition PropertyDefinition { get; set; }

        /// <summary>
        /// When SettingsHandler loads a filter, a missing boolean becomes false and missing text
        /// becomes "". Missing double, integer and list values stay null.
        /// </summary>
        public double? ValueDouble { get; set; }
        public int? ValueInteger { get; set; }
        public string ValueText { get; set; }
        public bool? ValueBoolean { get; set; }
        public ListValueDefinition ValueList { get; set; }

        #region size methods

        public PropertyFilterDefinition Clone()
        {
            return new PropertyFilterDefinition()
            {
                PropertyDefinition = PropertyDefinition,
                ValueBoolean = ValueBoolean,
                ValueDouble = ValueDouble,
                ValueInteger = ValueInteger,
                ValueList = ValueList,
                ValueText = ValueText
            };
        }
        #endregion
    }
}
