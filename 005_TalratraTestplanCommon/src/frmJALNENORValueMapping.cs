/*
 * Edits a list of ValueMappingDefinition objects in a list box, showing each one through Describe
 * as source and target. Init stores whether the field takes free-text mappings, along with the
 * JALNENOR value that new mappings are tied to. Add and Edit open frmValueMapping through
 * ShowMapping and change a mapping only when that dialog returns OK. Edits act on the objects
 * passed to Init, and ValueMappingDefinitions returns the current list, with added entries
 * included and removed ones left out.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Export.Settings.JALNENOR;
using Talratra.Testplan.Common.Export.UI;
using Talratra.Testplan.Common.Forms;
using Talratra.Testplan.Common.JALNENOR;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common
{
    /// <summary>
    /// List of the value mappings of one JALNENOR field. Text mappings can be added and removed;
    /// list mappings are edited in place and Delete only clears their target value.
    /// </summary>
    public class frmJALNENORValueMapping : XtraFormExt
    {
        private readonly ListBox _mappings = new ListBox { Dock = DockStyle.Fill, Name = "lvMappings" };
        private readonly Button _add = new Button { Text = "Add", Name = "btnAdd" };
        private readonly Button _edit = new Button { Text = "Edit", Name = "btnEdit" };
        private readonly Button _delete = new Button { Text = "Delete", Name = "btnDelete" };
        /// <summary>
        /// Set by Init. It decides whether Add is offered and whether Delete removes an entry or
        /// only clears its target.
        /// </summary>
        private bool _isTextMapping;
        private ValueInfo _jalnenorValue;

        public frmJALNENORValueMapping(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.JALNENORValueMapping";
            base.InitializeComponent();
            var panel = new Panel();
            var tools = new FlowLayoutPanel { Dock = DockStyle.Right, FlowDirection = FlowDirection.TopDown, Width = 90 };
            tools.Controls.AddRange(new Control[] { _add, _edit, _delete });
            panel.Controls.Add(_mappings);
            panel.Controls.Add(tools);
            DialogLayout.Build(this, "Value mapping", panel, 460, 300);
            // The list box shows the text from Describe instead of each item's ToString.
            _mappings.Format += (s, e) => e.Value = Describe((ValueMappingDefinition)e.ListItem);
            _mappings.SelectedIndexChanged += (s, e) => UpdateButtonStatus();
            _add.Click += (s, e) => Add();
            _edit.Click += (s, e) => Edit();
            _delete.Click += (s, e) => Delete();
        }

        public void Init(bool textMapping, ValueInfo jalnenorValue, List<ValueMappingDefinition> valueMappings)
        {
            _isTextMapping = textMapping;
            _jalnenorValue = jalnenorValue;
            _mappings.Items.Clear();
            valueMappings.ForEach(v => _mappings.Items.Add(v));
            UpdateButtonStatus();
        }

        public List<ValueMappingDefinition> ValueMappingDefinitions => _mappings.Items.Cast<ValueMappingDefinition>().ToList();

        private static string Describe(ValueMappingDefinition mapping)
        {
            string source = mapping.IsTextMapping ? mapping.SourceValueText : mapping.SourceValueList?.DisplayName;
            // For example, source "steel" with no target shows "steel -> " followed by the
            // not-mapped resource text. A list mapping without a source value shows nothing before
            // the arrow.
            return source + " -> " + (mapping.TargetValue?.ToString() ?? Properties.Resources.Export_ValueNotMapped);
        }

        private void Add()
        {
            // New mappings are always text mappings tied to the value given to Init. They join the
            // list only after the dialog returns OK.
            var mapping = new ValueMappingDefinition { IsTextMapping = true, JALNENORValue = _jalnenorValue };
            if (ShowMapping(mapping))
            {
                _mappings.Items.Add(mapping);
            }
        }

        private void Edit()
        {
            if (_mappings.SelectedItem is ValueMappingDefinition mapping && ShowMapping(mapping))
            {
                // Putting the same object back into its slot makes the list box format it again,
                // so the changed text appears.
                _mappings.Items[_mappings.SelectedIndex] = mapping;
            }
        }

        private bool ShowMapping(ValueMappingDefinition mapping)
        {
            using (var form = new frmValueMapping((SettingsHandler)_formSettingsHandler))
            {
                // The target choices come from the mapping's own JALNENOR value, not from
                // _jalnenorValue.
                form.Init(mapping, mapping.JALNENORValue.PredefinedValues);
                if (form.ShowDialog() != DialogResult.OK) return false;
                // Only text mappings take their source from the dialog. A list mapping keeps its
                // source value.
                if (mapping.IsTextMapping) mapping.SourceValueText = form.SourceValueText;
                mapping.TargetValue = form.TargetValue;
                return true;
            }
        }

        private void Delete()
        {
            // Nothing happens when no entry is selected.
            if (!(_mappings.SelectedItem is ValueMappingDefinition mapping)) return;
            if (_isTextMapping)
            {
                _mappings.Items.Remove(mapping);
            }
            else
            {
                mapping.TargetValue = null;
                // Reassigning the item redraws the entry as not mapped while keeping it in the
                // list.
                _mappings.Items[_mappings.SelectedIndex] = mapping;
            }
        }

        private void UpdateButtonStatus()
        {
            // Adding is offered only for text mappings. Edit and Delete both need a selected
            // entry.
            _add.Enabled = _isTextMapping;
            _delete.Enabled = _mappings.SelectedItem != null;
            _edit.Enabled = _delete.Enabled;
        }
    }
}
