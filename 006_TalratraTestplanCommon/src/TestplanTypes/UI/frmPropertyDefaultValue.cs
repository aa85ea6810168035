/*
 * Lets the user pick a property definition and enter a default value of the matching type, then
 * writes that value into a PropertyDefaultValue. Init fills the definition combo, and each
 * selection change resets every value editor, reloads the list choices for list-typed definitions
 * and calls UpdateButtonStatus so only the editor for that type is enabled. _property, set by the
 * selection handler, is the state that UpdateButtonStatus reads. Save copies the selected
 * definition and the value of the matching editor back into the object.
 */
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.TestplanTypes.UI
{
    public partial class frmPropertyDefaultValue : XtraFormExt 
    {
        #region Felder

        /// <summary>
        /// The list given to Init. The editing overload checks whether the stored definition is one
        /// of these.
        /// </summary>
        private List<PropertyDefinition> _properties;
        /// <summary>
        /// The definition currently selected in cmbDefinition. While it is null, UpdateButtonStatus
        /// leaves OK and every value editor disabled.
        /// </summary>
        private PropertyDefinition _property;
        /// <summary>
        /// Choices of the last list-typed definition selected. The list is only cleared and
        /// refilled when a List definition is chosen, so it can hold the choices of an earlier
        /// definition.
        /// </summary>
        private List<ListValueDefinition> _listValues = new List<ListValueDefinition>();

        #endregion

        #region Initialisierung

        public frmPropertyDefaultValue(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.Common.DefaultValue";
            base.InitializeComponent();
            InitializeComponent();
            this.Icon = Resources.logo;

            // Wired after InitializeComponent, because the designer creates the controls there.
            btnOK.Click += OK_Click;
            btnCancel.Click += Cancel_Click;
            cmbDefinition.SelectedIndexChanged += Definition_SelectedIndexChanged;
        }

        public void Init(List<PropertyDefinition> properties)
        {
            _properties = properties;
            cmbDefinition.Properties.Items.Clear();
            cmbDefinition.Properties.Items.AddRange(properties);
            // Setting the index raises SelectedIndexChanged, which sets _property and prepares the
            // editors. With an empty list nothing is selected, so _property stays as it was.
            if (properties.Any())
            {
                cmbDefinition.SelectedIndex = 0;
            }
            UpdateButtonStatus();
        }

        public void Init(PropertyDefaultValue defaultValue,
                         List<PropertyDefinition> properties)
        {
            Init(properties);
            // Selecting the item first runs the change handler, which clears the editors and loads
            // the list choices. The stored values must therefore be assigned after this step, or
            // they would be wiped.
            if (_properties.Contains(defaultValue.PropertyDefinition))
            {
                cmbDefinition.SelectedItem = defaultValue.PropertyDefinition;
                txtStringValue.Text = defaultValue.StringValue;
                numIntValue.Value = defaultValue.IntegerValue;
                numFloatValue.Value = (decimal)defaultValue.FloatValue;
                chkValue.Checked = defaultValue.CheckValue;
                // The stored list Id is applied only if the current choices contain it. Otherwise
                // the first choice picked by the handler stays selected.
                if (defaultValue.ListValue.HasValue &&
                    _listValues.Any(v => v.Id == defaultValue.ListValue))
                {
                    cmbListValue.SelectedItem = _listValues.FirstOrDefault(v => v.Id == defaultValue.ListValue);
                }
            }
            else
            {
                cmbDefinition.SelectedIndex = 0;
            }
            UpdateButtonStatus();
        }

        public void Save(PropertyDefaultValue defaultValue)
        {
            // Every value field is reset before the switch, so only the field for the definition's
            // type carries data. For example, an Integer definition with the editor at 42 gives
            // IntegerValue 42, StringValue null, FloatValue 0 and ListValue null.
            defaultValue.PropertyDefinition = cmbDefinition.SelectedItem as PropertyDefinition;
            defaultValue.CheckValue = false;
            defaultValue.FloatValue = 0;
            defaultValue.IntegerValue = 0;
            defaultValue.ListValue = null;
            defaultValue.StringValue = null;

            switch (defaultValue.PropertyDefinition.PropertyType)
            {
                case EnumPropertyType.Text:
                    defaultValue.StringValue = txtStringValue.Text;
                    break;
                case EnumPropertyType.Integer:
                    // numIntValue has IsFloatValue false, so the cast to int drops no fraction.
                    defaultValue.IntegerValue = (int)numIntValue.Value;
                    break;
                case EnumPropertyType.Float:
                    defaultValue.FloatValue = (double)numFloatValue.Value;
                    break;
                case EnumPropertyType.List:
                    // ListValue becomes null when no list item is selected.
                    defaultValue.ListValue = (cmbListValue.SelectedItem as ListValueDefinition)?.Id;
                    break;
                case EnumPropertyType.Check:
                    defaultValue.CheckValue = chkValue.Checked;
                    break;
            }
        }

        #endregion

        #region Methoden

        private void UpdateButtonStatus()
        {
            // Everything is disabled first, then at most one editor is re-enabled, matching the
            // single field that Save writes for that type.
            btnOK.Enabled = false;
            txtStringValue.Enabled = false;
            numFloatValue.Enabled = false;
            numIntValue.Enabled = false;
            cmbListValue.Enabled = false;
            chkValue.Enabled = false;

            if (_property == null)
            {
                return;
            }
            btnOK.Enabled = true;

            switch (_property.PropertyType)
            {
                case EnumPropertyType.Text:
                    txtStringValue.Enabled = true;
                    break;
                case EnumPropertyType.Integer:
                    numIntValue.Enabled = true;
                    break;
                case EnumPropertyType.Float:
                    numFloatValue.Enabled = true;
                    break;
                case EnumPropertyType.List:
                    cmbListValue.Enabled = true;
                    break;
                case EnumPropertyType.Check:
                    chkValue.Enabled = true;
                    break;
            }
        }

        #endregion

        #region Ereignishandler

        private void Definition_SelectedIndexChanged(object sender, EventArgs e)
        {
            _property = cmbDefinition.SelectedItem as PropertyDefinition;
            txtStringValue.Text = "";
            numFloatValue.Value = 0;
            numIntValue.Value = 0;
            cmbListValue.SelectedIndex = -1;
            chkValue.Checked = false;

            // For List definitions the combo is refilled from the definition's ListValues, and the
            // first entry is preselected when any exist.
            if (_property.PropertyType == EnumPropertyType.List)
            {
                _listValues.Clear();
                _listValues.AddRange(_property.ListValues);
                cmbListValue.Properties.Items.Clear();
                cmbListValue.Properties.Items.AddRange(_listValues);
                if (_listValues.Any())
                {
                    cmbListValue.SelectedIndex = 0;
                }
            }
            UpdateButtonStatus();
        }

        private void OK_Click(object sender, EventArgs e)
        {
            // Setting DialogResult lets the caller that shows the dialog tell OK from Cancel
            // before it calls Save.
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        private void Cancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        #endregion

    }
}
