/*
 * Dialog that asks for the old password and a new password typed twice, and exposes the old and
 * new text after it closes; it does not check either password itself.
 */
using DevExpress.XtraEditors;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Options.UI
{
    /// <summary>
    /// Form zum Ändern des Benutzerpasswortes
    /// </summary>
    public partial class frmChangePassword : Talratra.Settings.Forms.XtraFormExt
    {
        public frmChangePassword(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.ChangePassword";
            base.InitializeComponent();
            InitializeComponent();

            Icon = Resources.logo;

            // Runs once before the TextChanged handlers are attached, so the OK button matches the
            // fields on first display.
            UpdateButtonStatus();

            this.btnOK.Click += BtnOK_Click;
            this.btnCancel.Click += BtnCancel_Click;
            this.txtNewPassword.TextChanged += TxtNewPassword_TextChanged;
            this.txtNewPassword2.TextChanged += TxtNewPassword2_TextChanged;
        }

        private void TxtNewPassword_TextChanged(object sender, EventArgs e)
        {
            UpdateButtonStatus();
        }

        private void TxtNewPassword2_TextChanged(object sender, EventArgs e)
        {
            UpdateButtonStatus();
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

        /// <summary>
        /// The old Password
        /// </summary>
        public string OldPassword
        {
            get { return txtOldPassword.Text; }
        }

        /// <summary>
        /// The new Password
        /// </summary>
        public string NewPassword
        {
            get { return txtNewPassword.Text; }
        }



        private void UpdateButtonStatus()
        {
            // OK is enabled whenever both new-password fields hold the same text, including when
            // both are empty; a mismatch such as "abc" and "abd" disables it.
            btnOK.Enabled = txtNewPassword.Text == txtNewPassword2.Text;
        }
    }
}
