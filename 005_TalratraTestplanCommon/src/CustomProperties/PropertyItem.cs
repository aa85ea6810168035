/*
 * Shows one property definition as a list view row with four columns: rank, display name, property
 * type name and test step type name. The constructor adds three empty sub items to the one a
 * ListViewItem already has, so RefreshData can write indexes 0 to 3; call RefreshData again after
 * changing Property.
 */
using Talratra.Testplan.Common.TestStep;
using System.Windows.Forms;
using Talratra.Testplan.Common.Properties;

namespace Talratra.Testplan.Common.CustomProperties
{
    public class PropertyItem : ListViewItem
    {
        /// <summary>
        /// Creates the item with the defined property.
        /// </summary>
        /// <param name="property">Custom property.</param>
        public PropertyItem(PropertyDefinition property)
        {
            Property = property;
            //add sub items
            this.SubItems.Add("");
            this.SubItems.Add("");
            this.SubItems.Add("");
            RefreshData();
        }

        /// <summary>
        /// Custom property.
        /// </summary>
        public PropertyDefinition Property { get; set; }

        /// <summary>
        /// Sets the displayed property data.
        /// </summary>
        public void RefreshData()
        {
            SubItems[0].Text = Property.Rank.ToString();
            SubItems[1].Text = Property.DisplayName;
            TestStepTypeInfo typeInfo = TestStepTypeInfo.GetByType(Property.TestStepType);
            PropertyTypeInfo propertyType = PropertyTypeInfo.GetByType(Property.PropertyType);

            // Cleared first so a stale type name does not stay when GetByType returns null.
            SubItems[2].Text = "";
            if (propertyType != null)
            {
                SubItems[2].Text = propertyType.DisplayName;
            }

            SubItems[3].Text = "";
            // Value properties leave this column empty; other properties show the undefined text
            // when no test step type info is found.
            if (!Property.IsValue)
            {
                SubItems[3].Text = Resources.TestStepType_Undefined;
                if (typeInfo != null)
                {
                    SubItems[3].Text = typeInfo.DisplayName;
                }
            }
        }
    }
}
