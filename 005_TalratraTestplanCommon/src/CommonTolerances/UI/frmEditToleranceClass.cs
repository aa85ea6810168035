/*
 * Dialog that asks for a tolerance class name. Init fills the text box, TxtName_TextChanged
 * enables OK only while the name is not empty, and after OK the caller reads the text through
 * ClassName.
 */
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using System;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.CommonTolerances.UI
{
    public partial class frmEditToleranceClass : Talratra.Settings.Forms.XtraFormExt
    {
        public frmEditToleranceClass(SettingsHandler formSettings) : base()
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.EditToleranceClass";

            // Init control groups
            base.InitializeComponent();
            this.InitializeComponent();

            // Set test system logo
            this.Icon = Resources.logo;

            // Events
            txtName.TextChanged += TxtName_TextChanged;
            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
        }

        #region --- Properties ---
        public String ClassName
        {
            get { return txtName.Text; }
        }
        #endregion

        #region --- Public members ---
        public void Init(String className)
        {
            txtName.Text = className;
        }

        #endregion

        #region --- Events ---
        private void TxtName_TextChanged(object sender, EventArgs e)
        {
            // Example: clearing the box to "" disables OK, and typing "A" enables it again.
            btnOK.Enabled = txtName.Text.Length > 0;
        }

        private void BtnOK_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        #endregion
    }
}
