/*
 * Dialog that edits one property filter: the caller fills the property picker with Init, loads an
 * existing filter with ShowData, and after an OK result copies the inputs back with Save. Each
 * property has one of five types, and the selection handler keeps only the matching input (text
 * box, spin editor, check box or list) enabled while it resets the others. ShowData and Save both
 * pick the value field with the same switch on PropertyType, so a filter only carries the value
 * for its own type.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Properties;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.CommonTolerances.UI
{
    public partial class frmEditPropertyFilter : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// The settings handler is only stored here, and nothing else in this class reads it.
        /// </summary>
        public frmEditPropertyFilter(ISettingsHandler mainSettingsHandler)
        {
            _mainSettingsHandler = mainSettingsHandler;
            InitializeComponent();

            // Property changed event (must be assigned after constructor InitializeComponent method)
            cmbProperties.SelectedIndexChanged += CmbProperties_SelectedIndexChanged;
        }

        ISettingsHandler _mainSettingsHandler;

        public void Init(List<PropertyDefinition> properties)
        {
            // The combo holds PropertyDefinition objects themselves, so SelectedItem later gives
            // back the object and not its display text.
            cmbProperties.Properties.Items.AddRange(properties);
            // Selecting index 0 fires CmbProperties_SelectedIndexChanged, which enables the right
            // input for the first property before any filter is shown.
            cmbProperties.SelectedIndex = 0; // Load data for selected property
        }

        public void ShowData(PropertyFilterDefinition filterDefinition)
        {
            // The selection is set before the switch because changing it fires the selection
            // handler, which resets the inputs (and for List refills the value list); the stored
            // value written below then replaces those defaults.
            cmbProperties.SelectedItem = filterDefinition.PropertyDefinition;

            switch (filterDefinition.PropertyDefinition.PropertyType)
            {
                case EnumPropertyType.Text:
                    txtTextValue.Text = filterDefinition.ValueText;
                    break;
                case EnumPropertyType.Integer:
                    spinNumericValue.EditValue = filterDefinition.ValueInteger;
                    break;
                case EnumPropertyType.Float:
                    spinNumericValue.EditValue = filterDefinition.ValueDouble;
                    break;
                case EnumPropertyType.List:
                    cmbListValues.SelectedItem = filterDefinition.ValueList;
                    break;
                case EnumPropertyType.Check:
                    // A null ValueBoolean is shown as unchecked.
                    chkBoolValue.Checked = filterDefinition.ValueBoolean ?? false;
                    break;
            }
        }

        public void Save(PropertyFilterDefinition filterDefinition)
        {
            // The as cast yields null if the selected item is not a PropertyDefinition.
            filterDefinition.PropertyDefinition = cmbProperties.SelectedItem as PropertyDefinition;

            switch (filterDefinition.PropertyDefinition.PropertyType)
            {
                case EnumPropertyType.Text:
                    filterDefinition.ValueText = txtTextValue.Text;
                    break;
                case EnumPropertyType.Integer:
                    // Convert takes whatever boxed numeric type EditValue holds, such as the int 0
                    // written by the selection handler or a value typed by the user.
                    filterDefinition.ValueInteger = Convert.ToInt32(spinNumericValue.EditValue);
                    break;
                case EnumPropertyType.Float:
                    filterDefinition.ValueDouble = Convert.ToDouble(spinNumericValue.EditValue);
                    break;
                case EnumPropertyType.List:
                    filterDefinition.ValueList = cmbListValues.SelectedItem as ListValueDefinition;
                    break;
                case EnumPropertyType.Check:
                    filterDefinition.ValueBoolean = chkBoolValue.Checked;
                    break;
            }
        }

        private void CmbProperties_SelectedIndexChanged(object sender, EventArgs e)
        {
            // A null selection, or one that is not a PropertyDefinition, leaves every input as it
            // is.
            var selectedPropertyDefinition = cmbProperties.SelectedItem as PropertyDefinition;

            if (selectedPropertyDefinition == null)
                return;

            // Deactivate all value input types
            txtTextValue.Enabled = false;
            spinNumericValue.Enabled = false;
            chkBoolValue.Enabled = false;
            cmbListValues.Enabled = false;

            switch (selectedPropertyDefinition.PropertyType)
            {
                case EnumPropertyType.Text:
                    // Activate string input and reset all other input types
                    txtTextValue.Enabled = true;
                    chkBoolValue.Checked = false;
                    cmbListValues.SelectedItem = null;
                    spinNumericValue.EditValue = 0;
                    break;

                case EnumPropertyType.Integer:
                    // Activate integer input and reset all other input types
                    spinNumericValue.Enabled = true;
                    // With IsFloatValue false the spin editor only takes whole numbers, so an
                    // Integer filter cannot get a fraction.
                    spinNumericValue.Properties.IsFloatValue = false;
                    chkBoolValue.Checked = false;
                    cmbListValues.SelectedItem = null;
                    txtTextValue.Text = "";
                    break;

                case EnumPropertyType.Float:
                    // Activate double input and reset all other input types
                    spinNumericValue.Enabled = true;
                    spinNumericValue.Properties.IsFloatValue = true;
                    chkBoolValue.Checked = false;
                    cmbListValues.SelectedItem = null;
                    txtTextValue.Text = "";
                    break;

                case EnumPropertyType.List:
                    // Activate list input and reset all other input types
                    cmbListValues.Enabled = true;
                    // The list is cleared and rebuilt from the chosen property's ListValues, so
                    // values from a previously selected List property cannot stay in it.
                    cmbListValues.Properties.Items.Clear();
                    cmbListValues.Properties.Items.AddRange(selectedPropertyDefinition.ListValues);
                    cmbListValues.SelectedIndex = 0;
                    chkBoolValue.Checked = false;
                    spinNumericValue.EditValue = 0;
                    txtTextValue.Text = "";
                    break;

                case EnumPropertyType.Check:
                    // Activate check box input and reset all other input types
                    chkBoolValue.Enabled = true;
                    cmbListValues.SelectedItem = null;
                    spinNumericValue.EditValue = 0;
                    txtTextValue.Text = "";
                    break;
            }
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            // The caller checks for DialogResult.OK before it calls Save.
            DialogResult = DialogResult.OK;
            Close();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }
    }
}
