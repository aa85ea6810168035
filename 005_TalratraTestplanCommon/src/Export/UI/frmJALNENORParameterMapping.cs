/*
 * Lets the user pick which target fields belong to one parameter: the combo holds the fields still
 * free, the list holds those chosen, and Add and Delete move a field from one to the other with no
 * type check. No object passed in is modified; the caller reads the chosen fields through
 * ValueInfos after the dialog closes, and Cancel only closes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Talratra.Testplan.Common.Export.Settings.JALNENOR;
using Talratra.Testplan.Common.JALNENOR;
using Talratra.Testplan.Common.Forms.Settings;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.Export.UI
{
    public partial class frmJALNENORParameterMapping : Talratra.Settings.Forms.XtraFormExt
    {

        public frmJALNENORParameterMapping(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.JALNENORParameterMapping";
            base.InitializeComponent();
            InitializeComponent();
            this.Icon = Talratra.Testplan.Common.Properties.Resources.logo;
            this.btnOK.Click += new EventHandler(BtnOK_Click);
            this.btnCancel.Click += new EventHandler(BtnCancel_Click);

            this.btnAdd.Click += new EventHandler(BtnAdd_Click);
            this.btnDelete.Click += new EventHandler(BtnDelete_Click);
            this.cmbJALNENORValue.SelectedIndexChanged += new EventHandler(CmbJALNENORValue_SelectedIndexChanged);
            // The list box uses SelectedValueChanged; both selection handlers only refresh the
            // button state.
            this.lbJALNENORValues.SelectedValueChanged += new EventHandler(LbJALNENORValues_SelectedValueChanged);
        }

        /// <summary>
        /// The mapping is not kept; it only supplies the display name and the fields already
        /// chosen. availableValues should leave out those fields, as no duplicate check is made.
        /// </summary>
        public void Init(ParameterMappingDefinition mapping, List<ValueInfo> availableValues)
        {
            this.cmbJALNENORValue.Properties.Items.AddRange(availableValues);
            if (this.cmbJALNENORValue.Properties.Items.Count > 0)
                this.cmbJALNENORValue.SelectedIndex = 0;
            this.txtExportValue.Text = mapping.Parameter.DisplayName;
            this.lbJALNENORValues.Items.AddRange(mapping.JALNENORValues.ToArray());
            UpdateButtonStatus();
        }

        /// <summary>
        /// Builds a new list from the list box items in display order on each read; an item that is
        /// not a ValueInfo throws on the cast.
        /// </summary>
        public List<ValueInfo> ValueInfos
        {
            get
            {
                List<ValueInfo> values = new List<ValueInfo>();
                for (int i = 0; i < this.lbJALNENORValues.ItemCount; ++i)
                {
                    values.Add((ValueInfo)this.lbJALNENORValues.GetItem(i));
                }
                return values;
            }
        }


        #region Event Handler

        private void BtnOK_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            // There is nothing to roll back, since the form never edits the mapping.
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        private void LbJALNENORValues_SelectedValueChanged(object sender, EventArgs e)
        {
            UpdateButtonStatus();
        }

        private void CmbJALNENORValue_SelectedIndexChanged(object sender, EventArgs e)
        {
            UpdateButtonStatus();
        }

        private void BtnAdd_Click(object sender, EventArgs e)
        {
            // Any free field can be added; unlike the export value form, no type check is made.
            ValueInfo selectedValue = this.cmbJALNENORValue.SelectedItem as ValueInfo;
            this.lbJALNENORValues.Items.Add(selectedValue);
            this.cmbJALNENORValue.Properties.Items.Remove(selectedValue);

            // Reselects the first free field, or clears the combo when none is left so that Add
            // turns off.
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
            // The returned field goes to the end of the combo list and is reselected.
            this.cmbJALNENORValue.Properties.Items.Add(selectedValue);
            this.cmbJALNENORValue.SelectedItem = selectedValue;
            UpdateButtonStatus();
        }

        #endregion

        private void UpdateButtonStatus()
        {
            // Add needs both a combo selection and at least one free field.
            this.btnAdd.Enabled = this.cmbJALNENORValue.SelectedItem != null && this.cmbJALNENORValue.Properties.Items.Count > 0;
            this.btnDelete.Enabled = this.lbJALNENORValues.SelectedItem != null;
        }

    }
}
