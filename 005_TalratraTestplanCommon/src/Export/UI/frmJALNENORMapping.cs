/*
 * Lets the user attach target fields to one export value: the combo box holds the fields still
 * free, the list box holds those already attached, and Add and Delete move a field between them.
 * Before adding, Add works out which property types fit the export value's own type and refuses a
 * field whose type is not among them. When both sides have predefined values, Add also creates one
 * non-text value mapping per source value. The form edits the mapping's ValueMappings list in
 * place while open, so Cancel restores the copy taken in Init, and the caller reads the chosen
 * fields through JALNENORValues.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using Talratra.Testplan.Common;
using Talratra.Testplan.Common.JALNENOR;
using Talratra.Testplan.Common.Calculations.Settings;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Export.Settings.JALNENOR;
using Talratra.Testplan.Common.Forms.Settings;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.Export.UI
{
    public partial class frmJALNENORMapping : Talratra.Settings.Forms.XtraFormExt
    {

        /// <summary>
        /// The mapping being edited; Add, Delete and the value mapping dialog change its
        /// ValueMappings list directly.
        /// </summary>
        MappingDefinition _mappingDefinition;
        /// <summary>
        /// Copy of ValueMappings taken in Init; ToList makes a new list, so later Add, Delete and
        /// dialog edits to the mapping's list don't reach it.
        /// </summary>
        List<ValueMappingDefinition> _valueMappings;
        /// <summary>
        /// Passed on to the value mapping dialog opened from this form.
        /// </summary>
        SettingsHandler _formSettings;

        public frmJALNENORMapping(SettingsHandler formSettings)
        {
            _formSettings = formSettings;
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.JALNENORMapping";
            base.InitializeComponent();
            InitializeComponent();
            this.Icon = Talratra.Testplan.Common.Properties.Resources.logo;
            // OK and Cancel are wired here; btnCancel also carries DialogResult.Cancel from the
            // designer, matching what its handler sets.
            this.btnOK.Click += new EventHandler(BtnOK_Click);
            this.btnCancel.Click += new EventHandler(BtnCancel_Click);

            this.lbJALNENORValues.SelectedIndexChanged += new EventHandler(LbJALNENORValues_SelectedIndexChanged);
            this.cmbJALNENORValue.SelectedIndexChanged += new EventHandler(CmbJALNENORValue_SelectedIndexChanged);
            this.btnAdd.Click += new EventHandler(BtnAdd_Click);
            this.btnDelete.Click += new EventHandler(BtnDelete_Click);
            this.btnValueMapping.Click += new EventHandler(BtnValueMapping_Click);
        }

        /// <summary>
        /// Fills the picker with the target fields not yet mapped and the list with the fields
        /// already mapped. The caller is expected to leave out of availableValues the fields
        /// already in mapping.JALNENORValues, since nothing here filters duplicates.
        /// </summary>
        public void Init(MappingDefinition mapping, List<ValueInfo> availableValues)
        {
            // Kept so Add, Delete and value mapping can edit ValueMappings directly; Cancel puts
            // back the list as it was here.
            this._mappingDefinition = mapping;
            this._valueMappings = mapping.ValueMappings.ToList();

            // The combo items are ValueInfo objects, and the handlers read them back with as
            // ValueInfo.
            this.cmbJALNENORValue.Properties.Items.AddRange(availableValues);
            // Selecting the first entry lets Add be enabled at once; with no free fields the combo
            // stays unselected and Add stays disabled.
            if (this.cmbJALNENORValue.Properties.Items.Count > 0)
                this.cmbJALNENORValue.SelectedIndex = 0;
            // The export value is only shown, in a read-only box.
            this.txtExportValue.Text = mapping.Value.DisplayName;
            this.lbJALNENORValues.Items.AddRange(mapping.JALNENORValues.ToArray());
            UpdateButtonStatus();
        }

        /// <summary>
        /// Reads the attached fields from the list box in display order; each get builds a new
        /// list, so changing it does not change the form.
        /// </summary>
        public List<ValueInfo> JALNENORValues
        {
            get
            { 
                List<ValueInfo> values = new List<ValueInfo>();
                for (int i = 0; i < this.lbJALNENORValues.ItemCount; ++i)
                {
                    // A hard cast, so any list item that is not a ValueInfo throws
                    // InvalidCastException.
                    values.Add((ValueInfo)this.lbJALNENORValues.GetItem(i));
                }
                return values;
            }
        }


        #region Event Handler

        private void BtnOK_Click(object sender, EventArgs e)
        {
            // ValueMappings keeps every edit made while the form was open; nothing else is written
            // back here.
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            // Clear and AddRange act on the same list object, so anyone holding a reference to
            // ValueMappings sees the restored content.
            this._mappingDefinition.ValueMappings.Clear();
            this._mappingDefinition.ValueMappings.AddRange(this._valueMappings);
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        /// <summary>
        /// Both selection handlers only refresh the button state.
        /// </summary>
        private void CmbJALNENORValue_SelectedIndexChanged(object sender, EventArgs e)
        {
            UpdateButtonStatus();
        }

        private void LbJALNENORValues_SelectedIndexChanged(object sender, EventArgs e)
        {
            UpdateButtonStatus();
        }

        private void BtnAdd_Click(object sender, EventArgs e)
        {
            // Add is enabled only while the combo has a selection (see UpdateButtonStatus), so
            // selectedValue is set here.
            ValueInfo selectedValue = this.cmbJALNENORValue.SelectedItem as ValueInfo;
            // Collects the target property types that fit the export value's type; if no case
            // below matches, the list stays empty and every field is refused.
            List<Type> compatibleTypes = new List<Type>();
            switch (this._mappingDefinition.Value.ValueType)
            {
                case EnumExportValueType.TestStep:
                    {
                        // Uses the innermost of up to three chained properties: NextChildProperty
                        // wins over ChildProperty, which wins over ValueProperty. For example,
                        // ValueProperty string, ChildProperty int and no NextChildProperty gives
                        // int.
                        ExportValueTestStep exportValue = (ExportValueTestStep)this._mappingDefinition.Value;
                        Type valueType = exportValue.ValueProperty.PropertyType;
                        if (exportValue.ChildProperty != null)
                            valueType = exportValue.ChildProperty.PropertyType;
                        if (exportValue.NextChildProperty != null)
                            valueType = exportValue.NextChildProperty.PropertyType;
                        // A string source accepts string and predefined targets; an enum accepts
                        // all four types; int, double and double? accept string, int? and double?.
                        // Any other type, such as bool or int?, adds nothing.
                        if (valueType == typeof(string))
                        {
                            compatibleTypes.Add(typeof(string));
                            compatibleTypes.Add(typeof(JALNENORPredefinedValue));
                        }

                        if (valueType.IsEnum)
                        {
                            compatibleTypes.Add(typeof(string));
                            compatibleTypes.Add(typeof(int?));
                            compatibleTypes.Add(typeof(double?));
                            compatibleTypes.Add(typeof(JALNENORPredefinedValue));
                        }

                        if (valueType == typeof(int))
                        {
                            compatibleTypes.Add(typeof(string));
                            compatibleTypes.Add(typeof(int?));
                            compatibleTypes.Add(typeof(double?));
                        }

                        if (valueType == typeof(double))
                        {
                            compatibleTypes.Add(typeof(string));
                            compatibleTypes.Add(typeof(int?));
                            compatibleTypes.Add(typeof(double?));
                        }

                        if (valueType == typeof(double?))
                        {
                            compatibleTypes.Add(typeof(string));
                            compatibleTypes.Add(typeof(int?));
                            compatibleTypes.Add(typeof(double?));
                        }

                        break;
                    }
                case EnumExportValueType.Property:
                    // Check is treated like a number, and List also accepts predefined targets;
                    // property types not listed add nothing.
                    switch (((ExportValueProperty)_mappingDefinition.Value).PropertyDefinition.PropertyType)
                    {
                        case EnumPropertyType.Check:
                        case EnumPropertyType.Float:
                        case EnumPropertyType.Integer:
                            compatibleTypes.Add(typeof(string));
                            compatibleTypes.Add(typeof(int?));
                            compatibleTypes.Add(typeof(double?));
                            break;
                        case EnumPropertyType.List:
                            compatibleTypes.Add(typeof(string));
                            compatibleTypes.Add(typeof(int?));
                            compatibleTypes.Add(typeof(double?));
                            compatibleTypes.Add(typeof(JALNENORPredefinedValue));
                            break;
                        case EnumPropertyType.Text:
                            compatibleTypes.Add(typeof(string));
                            compatibleTypes.Add(typeof(JALNENORPredefinedValue));
                            break;
                    }
                    break;
                case EnumExportValueType.Calculation:
                    // Result types other than Text, Integer and Float add nothing, so every field
                    // is refused.
                    switch(((ExportValueCalculation)_mappingDefinition.Value).Calculation.ResultType)
                    {
                        case EnumResultType.Text:
                            compatibleTypes.Add(typeof(string));
                            compatibleTypes.Add(typeof(JALNENORPredefinedValue));
                            break;
                        case EnumResultType.Integer:
                        case EnumResultType.Float:
                            compatibleTypes.Add(typeof(string));
                            compatibleTypes.Add(typeof(int?));
                            compatibleTypes.Add(typeof(double?));
                            break;
                    }
                    break;
            }

            // Exact Type match: a field typed int would not match the int? entry and is refused.
            if (!compatibleTypes.Contains(selectedValue.Property.PropertyType))
            {
                XtraMessageBox.Show(Testplan.Common.Properties.Resources.Msg_IncompatibleTypes, Testplan.Common.Properties.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            // Moving the item keeps each field in only one of the two controls.
            this.lbJALNENORValues.Items.Add(selectedValue);
            this.cmbJALNENORValue.Properties.Items.Remove(selectedValue);

            // Creates one non-text mapping per source value, each pointing at the added field; a
            // List property with three list values adds three entries.
            if(selectedValue.HasPredefindedValues && this._mappingDefinition.Value.HasPredefinedValues)
            {
                List<IEnumTypeInfo> valuesToSkip;
                // Any value type other than Property is treated as a test step here.
                if (this._mappingDefinition.Value.ValueType == EnumExportValueType.Property)
                    valuesToSkip = ((ExportValueProperty)_mappingDefinition.Value).PropertyDefinition.ListValues.Cast<IEnumTypeInfo>().ToList();
                else
                {
                    ExportValueTestStep valueStep = ((ExportValueTestStep)_mappingDefinition.Value);
                    // The innermost property wins, as in the type check above.
                    Type enumType = valueStep.ValueProperty.PropertyType;
                    if (valueStep.ChildProperty != null)
                        enumType = valueStep.ChildProperty.PropertyType;
                    if (valueStep.NextChildProperty != null)
                        enumType = valueStep.NextChildProperty.PropertyType;
                    valuesToSkip = EnumTypeInfoHelper.GetValuesByType(enumType);
                }
                foreach(IEnumTypeInfo valueToSkip in valuesToSkip)
                {
                    _mappingDefinition.ValueMappings.Add(new ValueMappingDefinition() { JALNENORValue = selectedValue, SourceValueList = valueToSkip, IsTextMapping = false });
                }
            }

            // Reselects the first remaining free field, or clears the combo when none is left so
            // that Add turns off.
            if (this.cmbJALNENORValue.Properties.Items.Count > 0)
                this.cmbJALNENORValue.SelectedIndex = 0;
            else
                this.cmbJALNENORValue.EditValue = null;
            UpdateButtonStatus();
        }

        private void BtnDelete_Click(object sender, EventArgs e)
        {
            ValueInfo selectedValue = this.lbJALNENORValues.SelectedItem as ValueInfo;
            this.lbJALNENORValues.Items.Remove(selectedValue);
            // The field goes back to the end of the combo list, not to its former position.
            this.cmbJALNENORValue.Properties.Items.Add(selectedValue);
            // Drops every value mapping aimed at this field, including those created by Add;
            // Cancel still restores them from the copy.
            this._mappingDefinition.ValueMappings.RemoveAll(v => v.JALNENORValue == selectedValue);

            // Reselects the returned field so it can be added straight back.
            this.cmbJALNENORValue.SelectedItem = selectedValue;
            UpdateButtonStatus();
        }


        private void BtnValueMapping_Click(object sender, EventArgs e)
        {
            ValueInfo jalnenorValue = this.lbJALNENORValues.SelectedItem as ValueInfo;
            // Only the selected field's mappings go to the dialog, in a separate list made by
            // ToList.
            var mappingList = this._mappingDefinition.ValueMappings.Where(m => m.JALNENORValue == jalnenorValue).ToList();
            var jalnenorMapping = new frmJALNENORValueMapping(this._formSettings);
            jalnenorMapping.Init(_mappingDefinition.Value.IsTextSource, jalnenorValue, mappingList);
            // Results are read back only on OK and only for a text source; otherwise
            // ValueMappingDefinitions is not used.
            if (jalnenorMapping.ShowDialog() == DialogResult.OK && _mappingDefinition.Value.IsTextSource)
            {
                // Removes the mappings of the selected field only, which are then refilled from
                // the dialog's result.
                this._mappingDefinition.ValueMappings.RemoveAll(m => m.JALNENORValue == jalnenorValue);
                this._mappingDefinition.ValueMappings.AddRange(jalnenorMapping.ValueMappingDefinitions);
            }
        }
        #endregion

        private void UpdateButtonStatus()
        {
            // Add needs a combo selection and Delete needs a list selection.
            this.btnAdd.Enabled = this.cmbJALNENORValue.SelectedItem != null;
            this.btnDelete.Enabled = this.lbJALNENORValues.SelectedItem != null;
            ValueInfo selectedValue = this.lbJALNENORValues.SelectedItem as ValueInfo;

            // Value mapping needs a selected field with predefined values, plus an export value
            // that has predefined values or is a text source.
            this.btnValueMapping.Enabled = selectedValue != null && selectedValue.HasPredefindedValues && (_mappingDefinition.Value.HasPredefinedValues || _mappingDefinition.Value.IsTextSource);
        }
    }
}
