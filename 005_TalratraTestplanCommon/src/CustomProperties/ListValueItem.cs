using System.Collections.Generic;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.CustomProperties
{
    /// <summary>
    /// List view row showing a list value's id and display name.
    /// </summary>
    public class ListValueItem : ListViewItem
    {
        /// <summary>
        /// Creates the item with the defined value.
        /// </summary>
        /// <param name="value">List value</param>
        public ListValueItem(ListValueDefinition value)
        {
            Value = value;
            //add sub items
            this.SubItems.Add("");
            RefreshData();
        }

        /// <summary>
        /// List value.
        /// </summary>
        public ListValueDefinition Value { get; private set; }

        /// <summary>
        /// Sets the visualized data.
        /// </summary>
        public void RefreshData()
        {
            this.SubItems[0].Text = Value.Id.ToString();
            this.SubItems[1].Text = Value.DisplayName;
        }
    }
}
