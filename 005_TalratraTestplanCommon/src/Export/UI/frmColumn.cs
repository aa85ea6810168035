/*
 * Small dialog for entering a column name. Init pre-fills the text box, and after the dialog
 * closes with OK the caller reads ColumnName. OK is disabled whenever the text is changed to
 * empty, and each button sets DialogResult before closing.
 */
using Talratra.Testplan.Common.Forms.Settings;
using System;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Properties;

namespace Talratra.Testplan.Common.Export.UI
{
    public partial class frmColumn : XtraFormExt
    {


        public frmColumn(Talratra.Testplan.Common.Forms.Settings.SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.Column";
            // WINDOWNAME and the settings handler are assigned before the base initialization
            // call, so they are already in place when it runs.
            base.InitializeComponent();
            InitializeComponent();
            Icon = Resources.logo;

            txtColumnName.TextChanged += TxtColumnName_TextChanged;
            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
        }

        public void Init(string name)
        {
            txtColumnName.Text = name;
        }

        public string ColumnName => txtColumnName.Text;

        #region Ereignisse

        private void TxtColumnName_TextChanged(object sender, EventArgs e)
        {
            // Changing the text to empty, for example by deleting all of it, disables OK, so an
            // empty name cannot be confirmed after an edit.
            btnOK.Enabled = txtColumnName.Text.Length > 0;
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

        #endregion


    }
}
