/*
 * A modal dialog for picking one property source entry from a list handed in through Init. The
 * constructor builds the whole layout in code and wires both filter controls to RefreshList.
 * RefreshList rebuilds the ListView from the stored list on every filter change. The expected
 * order is constructor, then Init, then ShowDialog, then reading SelectedPropertySource once the
 * result is OK.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.SolidWorks.Properties;

namespace Talratra.Testplan
{
    /// <summary>
    /// Lists the properties a document offers, filtered by name and source; unused entries only.
    /// </summary>
    [ComVisible(false)]
    public class frmSelectPropertySource : XtraFormExt
    {
        /// <summary>
        /// Stays null until Init runs. RefreshList returns early while it is null, so filter events
        /// raised before Init change nothing.
        /// </summary>
        private List<PropertySourceInfo> _propertySourceList;
        private readonly TextBox txtNameFilter = new TextBox { Dock = DockStyle.Fill };
        private readonly ComboBox cmbSourceFilter = new ComboBox { Dock = DockStyle.Fill, DropDownStyle = ComboBoxStyle.DropDownList };
        private readonly ListView lvPropertySources = new ListView { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true, HideSelection = false, MultiSelect = false };
        private readonly Button btnSelect = new Button { Text = "Select", Enabled = false, AutoSize = true };
        private readonly Button btnCancel = new Button { Text = "Cancel", AutoSize = true };

        public frmSelectPropertySource(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "FormSelectPropertySource";
            base.InitializeComponent();
            Text = "Select property";
            Icon = Resources.logo;
            ClientSize = new Size(420, 380);
            ShowInTaskbar = false;

            lvPropertySources.Columns.Add("Name", 240);
            lvPropertySources.Columns.Add("Source", 140);
            // Two columns, with the labels auto-sized and the inputs filling the rest. Of the four
            // rows, only the third (the list) stretches; the filters and the buttons keep their
            // natural height.
            var layout = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 2, RowCount = 4, Padding = new Padding(6) };
            layout.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
            layout.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100));
            layout.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            layout.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            layout.RowStyles.Add(new RowStyle(SizeType.Percent, 100));
            layout.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            layout.Controls.Add(new Label { Text = "Name", AutoSize = true, Anchor = AnchorStyles.Left }, 0, 0);
            layout.Controls.Add(txtNameFilter, 1, 0);
            layout.Controls.Add(new Label { Text = "Source", AutoSize = true, Anchor = AnchorStyles.Left }, 0, 1);
            layout.Controls.Add(cmbSourceFilter, 1, 1);
            layout.Controls.Add(lvPropertySources, 0, 2);
            layout.SetColumnSpan(lvPropertySources, 2);
            // With right-to-left flow, the first control added (Cancel) sits at the right edge and
            // Select sits to its left.
            var buttons = new FlowLayoutPanel { FlowDirection = FlowDirection.RightToLeft, Dock = DockStyle.Fill, AutoSize = true };
            buttons.Controls.Add(btnCancel);
            buttons.Controls.Add(btnSelect);
            layout.Controls.Add(buttons, 0, 3);
            layout.SetColumnSpan(buttons, 2);
            Controls.Add(layout);
            AcceptButton = btnSelect;
            CancelButton = btnCancel;

            // Every keystroke and every source change rebuilds the list from scratch; nothing is
            // cached between filters.
            txtNameFilter.TextChanged += (s, e) => RefreshList();
            cmbSourceFilter.SelectedIndexChanged += (s, e) => RefreshList();
            // Select is usable only while a row is selected, which keeps SelectedPropertySource
            // from reading an empty selection after a click on it.
            lvPropertySources.SelectedIndexChanged += (s, e) => btnSelect.Enabled = lvPropertySources.SelectedItems.Count > 0;
            btnSelect.Click += (s, e) => { DialogResult = DialogResult.OK; Close(); };
            btnCancel.Click += (s, e) => { DialogResult = DialogResult.Cancel; Close(); };
        }

        /// <summary>
        /// The list must be set before the source filter is selected, because the selection refreshes
        /// the list. The first filter entry is "All".
        /// </summary>
        public void Init(List<PropertySourceInfo> propertySourceList)
        {
            _propertySourceList = propertySourceList;
            // The name filter is reset so that a reused dialog starts unfiltered.
            txtNameFilter.Text = "";
            cmbSourceFilter.Items.Clear();
            cmbSourceFilter.Items.Add(new PropertySourceFilterItem(Resources.PropertySourceFilter_All, null));
            // AddRange takes object[], hence the cast of each wrapper to object.
            cmbSourceFilter.Items.AddRange(PropertySource.GetList().Select(s => (object)new PropertySourceFilterItem(s.DisplayName, s)).ToArray());
            // Moving from the cleared state to index 0 selects "All". The explicit RefreshList
            // call below still rebuilds the list even if no change event fires.
            cmbSourceFilter.SelectedIndex = 0;
            RefreshList();
        }

        /// <summary>
        /// Throws when no item is selected.
        /// </summary>
        public PropertySourceInfo SelectedPropertySource
        {
            // Each row's Tag holds the PropertySourceInfo that RefreshList created the row from.
            get { return (PropertySourceInfo)lvPropertySources.SelectedItems[0].Tag; }
        }

        /// <summary>
        /// Names match case-insensitively as part of the name; sources match by reference, and the
        /// "All" entry carries no source.
        /// </summary>
        private void RefreshList()
        {
            if (_propertySourceList == null)
            {
                return;
            }

            // Both sides are upper-cased with the invariant culture, so "len" matches "Length". An
            // empty filter matches every name, because Contains("") is true.
            var name = txtNameFilter.Text.ToUpperInvariant();
            // When nothing is selected, or "All" is selected, the source is null and the source
            // filter is skipped.
            var source = (cmbSourceFilter.SelectedItem as PropertySourceFilterItem)?.PropertySource;

            lvPropertySources.Items.Clear();
            // Entries marked Used are never listed, whatever the filters say.
            foreach (var info in _propertySourceList.Where(s => !s.Used && s.Name.ToUpperInvariant().Contains(name) && (source == null || s.Source == source)))
            {
                var item = new ListViewItem(info.Name) { Tag = info };
                item.SubItems.Add(info.Source.DisplayName);
                lvPropertySources.Items.Add(item);
            }
        }

        /// <summary>
        /// Pairs a display text with a source; ToString supplies the text the combo box shows.
        /// </summary>
        private class PropertySourceFilterItem
        {
            public PropertySourceFilterItem(string displayName, PropertySource propertySource)
            {
                DisplayName = displayName;
                PropertySource = propertySource;
            }

            public string DisplayName { get; }

            public PropertySource PropertySource { get; }

            public override string ToString()
            {
                return DisplayName;
            }
        }
    }
}
