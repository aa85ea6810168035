/*
 * Turns a stored property filter into two display strings: the property's name and its current
 * value as text. The constructor fills them at once, and Refresh rebuilds them whenever the filter
 * definition changes. The property type selects which typed field of the filter supplies the value
 * and how it is formatted.
 */
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.CommonTolerances.UI
{
    public class FilterItem
    {
        #region Construction

        public FilterItem (Settings.PropertyFilterDefinition filterDefinition)
        {
            FilterDefinition = filterDefinition;
            Refresh();
        }

        #endregion

        #region Data

        public Settings.PropertyFilterDefinition FilterDefinition { get; private set; }

        public string PropertyName { get; private set; }
        public string Value { get; private set; }

        #endregion

        #region Methods

        /// <summary>
        /// For a Float value of 1234.5 this gives "1,234.500" under an en-US culture, and a missing
        /// Float shows as 0.000. A missing Integer gives an empty string, because a null nullable
        /// formats as "". Types not listed here leave Value unchanged.
        /// </summary>
        public void Refresh()
        {
            PropertyName = FilterDefinition.PropertyDefinition.DisplayName;

            switch (FilterDefinition.PropertyDefinition.PropertyType)
            {
                case CustomProperties.EnumPropertyType.Text:

                    Value = FilterDefinition.ValueText;

                    break;

                case CustomProperties.EnumPropertyType.Integer:

                    Value = FilterDefinition.ValueInteger.ToString();

                    break;

                case CustomProperties.EnumPropertyType.Float:

                    Value = FilterDefinition.ValueDouble.GetValueOrDefault(0).ToString("N3");

                    break;

                case CustomProperties.EnumPropertyType.List:

                    // A List filter with no selection falls back to the definition's list value
                    // flagged as undefined, and the filter itself keeps that choice.
                    if (FilterDefinition.ValueList == null)
                    {
                        FilterDefinition.ValueList = FilterDefinition.PropertyDefinition.ListValues.FirstOrDefault(v => v.IsUndefinedValue);
                    }

                    Value = FilterDefinition.ValueList.DisplayName;

                    break;

                case CustomProperties.EnumPropertyType.Check:

                    Value = FilterDefinition.ValueBoolean.GetValueOrDefault(false) ? Properties.Resources.FilterValue_Yes : Properties.Resources.FilterValue_No;

                    break;
            }
        }

        #endregion
    }
}
