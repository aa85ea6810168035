/*
 * A dialog that builds an ordered list of export values and turns it into a semicolon-separated
 * string of their Ids. The test step type combo holds a common-element text entry followed by
 * ExportTypeInfo.TypeList, and the chosen entry decides which values the property combo offers.
 * The selected property is kept in _currentValue, shown in the read-only txtValue, and appended to
 * lvValues by the add button. Init loads an existing line into lvValues, ValueString writes it
 * back, and UpdateButtonStatus is called after selection and list changes to enable or disable the
 * buttons.
 */
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using DevExpress.XtraEditors;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Tables.UI
{
    public partial class frmTableValue
    {
        /// <summary>
        /// Holds the value the add button would append, or null when no property is selected.
        /// </summary>
        private ExportValueBase _currentValue;

        public frmTableValue(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.TableValue";
            base.InitializeComponent();
            InitializeComponent();

            this.Icon = Properties.Resources.logo;

            btnAddValue.Click += BtnAddValue_Click;
            btnDeleteValue.Click += BtnDeleteValue_Click;
            btnUpValue.Click += BtnUpValue_Click;
            btnDownValue.Click += BtnDownValue_Click;
            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
            cmbProperty.SelectedIndexChanged += CmbProperty_SelectedIndexChanged;
            cmbTestStepType.SelectedIndexChanged += CmbTestStepType_SelectedIndexChanged;
            lvValues.CustomItemDisplayText += LvValues_CustomItemDisplayText;
            lvValues.SelectedIndexChanged += LvValues_SelectedIndexChanged;

            cmbTestStepType.Properties.Items.Add(Resources.TableValue_CommonElement);
            cmbTestStepType.Properties.Items.AddRange(ExportTypeInfo.TypeList);
            // The SelectedIndexChanged handler is already attached, so selecting index 0 fills
            // cmbProperty with the common values.
            cmbTestStepType.SelectedIndex = 0;

            UpdateButtonStatus();
        }

        public void Init(string valueLine)
        {
            var valueStrings = new List<string>();
            // Each token is trimmed, so "a; b ;c" yields "a", "b" and "c".
            valueStrings.AddRange(valueLine.Split(';').Select(v => v.Trim()));
            foreach (var stringValue in valueStrings)
            {
                // Ids are compared as text without regard to case. Common values are searched
                // before type values, so the common value wins when both lists share an Id. Tokens
                // found in neither list are dropped.
                var value = ExportTypeInfo.CommonValueList.FirstOrDefault(v => string.Equals(v.Id.ToString(), stringValue, StringComparison.OrdinalIgnoreCase));
                if (value != null)
                {
                    lvValues.Items.Add(value);
                    continue;
                }
                value = ExportTypeInfo.TypeValueList.FirstOrDefault(v => string.Equals(v.Id.ToString(), stringValue, StringComparison.OrdinalIgnoreCase));
                if (value != null)
                {
                    lvValues.Items.Add(value);
                }
            }

            UpdateButtonStatus();
        }

        public string ValueString
        {
            get
            {
                StringBuilder valueString = new StringBuilder();
                // Items are joined in list order with ';' between them, so Ids A, B and C give
                // "A;B;C" and an empty list gives an empty string.
                for (int x = 0; x < lvValues.ItemCount; x++)
                {
                    var item = lvValues.GetItem(x) as ExportValueBase;
                    if (valueString.Length > 0)
                    {
                        valueString.Append(";");
                    }

                    valueString.Append(item.Id);
                }

                return valueString.ToString();
            }
        }

        private void CmbTestStepType_SelectedIndexChanged(object sender, EventArgs e)
        {
            cmbProperty.Properties.Items.Clear();

            List<ExportValueBase> list;
            // The common entry is a plain string rather than an ExportTypeInfo, so it is
            // recognised by comparing the combo text with the resource string.
            if (cmbTestStepType.Text == Resources.TableValue_CommonElement)
            {
                list = ExportTypeInfo.CommonValueList;
            }
            else
            {
                var typeInfo = cmbTestStepType.SelectedItem as ExportTypeInfo;
                if (typeInfo == null)
                {
                    // Leaves cmbProperty empty when the selection is not an ExportTypeInfo.
                    return;
                }

                // Only values whose TypeInfo is the selected type are offered.
                list = ExportTypeInfo.TypeValueList.Where(v => v.TypeInfo == typeInfo).ToList();
            }

            cmbProperty.Properties.Items.AddRange(list);
            cmbProperty.SelectedIndex = 0;
            txtValue.Text = "";
            _currentValue = null;

            UpdateButtonStatus();
            UpdateValueControl();
        }

        private void CmbProperty_SelectedIndexChanged(object sender, EventArgs e)
        {
            _currentValue = null;
            UpdateButtonStatus();
            UpdateValueControl();
        }

        private void UpdateValueControl()
        {
            // _currentValue follows the property combo, and a null selection leaves the text box
            // unchanged.
            _currentValue = cmbProperty.SelectedItem as ExportValueBase;
            if (_currentValue == null)
            {
                return;
            }

            if (cmbTestStepType.Text == Resources.TableValue_CommonElement)
            {
                txtValue.Text = _currentValue.DisplayName;
            }
            else
            {
                // Type values are shown qualified by their type name, for example
                // "TypeName.PropertyName", while common values show their name only.
                txtValue.Text = _currentValue.TypeInfo.DisplayName + "." + _currentValue.DisplayName;
            }

            UpdateButtonStatus();
        }

        private void BtnAddValue_Click(object sender, EventArgs e)
        {
            if (_currentValue == null)
            {
                return;
            }

            // No duplicate check is made, so the same value can be added more than once.
            lvValues.Items.Add(_currentValue);
        }

        private void BtnDeleteValue_Click(object sender, EventArgs e)
        {
            if (lvValues.SelectedItems.Count == 0)
            {
                return;
            }

            // Only the single SelectedItem is removed.
            lvValues.Items.Remove(lvValues.SelectedItem);
            UpdateButtonStatus();
        }

        private void BtnUpValue_Click(object sender, EventArgs e)
        {
            int selectedPosition = lvValues.SelectedIndex;
            ExportValueBase valueX = lvValues.GetItem(selectedPosition) as ExportValueBase;
            // The null check returns early when either slot does not hold an ExportValueBase.
            // UpdateButtonStatus also disables this button at position 0.
            ExportValueBase valueY = lvValues.GetItem(selectedPosition - 1) as ExportValueBase;
            if (valueX == null || valueY == null)
            {
                return;
            }

            // The two items are swapped and the selection follows the moved item. For example,
            // with index 2 selected, items 1 and 2 trade places and index 1 becomes selected,
            // which raises SelectedIndexChanged and refreshes the buttons.
            lvValues.SetItemValue(valueX, selectedPosition - 1);
            lvValues.SetItemValue(valueY, selectedPosition);
            lvValues.SelectedIndex = selectedPosition - 1;
        }

        private void BtnDownValue_Click(object sender, EventArgs e)
        {
            int selectedPosition = lvValues.SelectedIndex;
            ExportValueBase valueX = lvValues.GetItem(selectedPosition) as ExportValueBase;
            ExportValueBase valueY = lvValues.GetItem(selectedPosition + 1) as ExportValueBase;
            if (valueX == null || valueY == null)
            {
                return;
            }

            // This mirrors the up button: the selected item trades places with the one below it,
            // and the selection moves down by one.
            lvValues.SetItemValue(valueX, selectedPosition + 1);
            lvValues.SetItemValue(valueY, selectedPosition);
            lvValues.SelectedIndex = selectedPosition + 1;
        }

        private void BtnOK_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.OK;
            Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        private void LvValues_CustomItemDisplayText(object sender, CustomItemDisplayTextEventArgs e)
        {
            var item = e.Value as ExportValueBase;
            // Membership in CommonValueList chooses between the short form and the type-qualified
            // form, the same two text formats that UpdateValueControl uses.
            if (ExportTypeInfo.CommonValueList.Contains(item))
            {
                e.DisplayText = item.DisplayName;
                return;
            }

            e.DisplayText = item.TypeInfo.DisplayName + "." + item.DisplayName;
        }

        private void LvValues_SelectedIndexChanged(object sender, EventArgs e)
        {
            UpdateButtonStatus();
        }

        private void UpdateButtonStatus()
        {
            // With an empty list the position is forced to -1, so the up and down buttons are
            // disabled.
            int selectedPosition = lvValues.ItemCount != 0 ? lvValues.SelectedIndex : -1;
            btnAddValue.Enabled = _currentValue != null;
            btnDeleteValue.Enabled = lvValues.SelectedItems.Count > 0;
            btnUpValue.Enabled = lvValues.SelectedItems.Count > 0 && selectedPosition != -1 && selectedPosition != 0;
            // With 3 items and index 2 selected, the up button is enabled and the down button is
            // disabled because 2 equals ItemCount - 1.
            btnDownValue.Enabled = lvValues.SelectedItems.Count > 0 && selectedPosition != -1 && selectedPosition != lvValues.ItemCount - 1;
        }
    }
}
