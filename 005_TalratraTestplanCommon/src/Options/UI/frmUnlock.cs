/*
 * A modal dialog that asks for a password, shown masked with '*', and hands it back through
 * Password once OK closes it with DialogResult.OK. Its change-password button opens
 * frmChangePassword and passes the old and new passwords to RequestPasswordChange subscribers. A
 * subscriber accepts the change by setting the ref flag to true; otherwise an error message is
 * shown.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using System.Windows.Forms;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Properties;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.Options.UI
{
    public class frmUnlock : XtraFormExt
    {
        /// <summary>
        /// Valid arrives as false; a handler sets it to true to accept the new password.
        /// </summary>
        public delegate void RequestPasswordChangeEventHandler(string OldPassword, string NewPassword,ref bool Valid);

        public event RequestPasswordChangeEventHandler RequestPasswordChange;
        private SettingsHandler _formSettings;

        private IContainer components;
        internal TableLayoutPanel TableLayoutPanel1;
        internal SimpleButton btnCancel;
        internal SimpleButton btnOK;
        internal LabelControl lblPassword;
        internal TextEdit txtPassword;
        internal PictureEdit pibInfo;
        internal ToolTipController ToolTip1;
        internal SimpleButton btnChangePassword;

        public frmUnlock(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.Unlock";

            base.InitializeComponent();
            _formSettings = formSettings;


            InitializeComponent();
            Icon = Resources.logo;

            // The buttons exist only after InitializeComponent has run, so the handlers are
            // attached after it.
            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
            btnChangePassword.Click += BtnChangePassword_Click;
        }

        /// <summary>
        /// Read after ShowDialog returns; it holds whatever was typed, checked or not.
        /// </summary>
        public string Password
        {
            get { return txtPassword.Text; }
        }

        #region Events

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

        private void BtnChangePassword_Click(object sender, EventArgs e)
        {
            var dialog = new frmChangePassword(_formSettings);
            if (dialog.ShowDialog() == DialogResult.OK)
            {
                var valid = false;
                // With no subscriber, valid stays false and the error message below is always
                // shown.
                RequestPasswordChange?.Invoke(dialog.OldPassword, dialog.NewPassword, ref valid);
                if (!valid)
                {
                    XtraMessageBox.Show(Resources
                        .Msg_ErrorChangePassword,
                        Resources.Msg_TitleError,
                        MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            // The change dialog is disposed whether it was confirmed or cancelled.
            dialog.Dispose();
        }

        #endregion

        #region Designer

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            components = new Container();
            var resources = new ComponentResourceManager(typeof(frmUnlock));
            TableLayoutPanel1 = new TableLayoutPanel();
            btnCancel = new SimpleButton();
            btnOK = new SimpleButton();
            lblPassword = new LabelControl();
            txtPassword = new TextEdit();
            pibInfo = new PictureEdit();
            ToolTip1 = new ToolTipController(components);
            btnChangePassword = new SimpleButton();
            TableLayoutPanel1.SuspendLayout();
            ((ISupportInitialize) txtPassword.Properties).BeginInit();
            ((ISupportInitialize) pibInfo.Properties).BeginInit();
            SuspendLayout();
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1");
            TableLayoutPanel1.Controls.Add(btnCancel, 3, 4);
            TableLayoutPanel1.Controls.Add(btnOK, 2, 4);
            TableLayoutPanel1.Controls.Add(lblPassword, 1, 1);
            TableLayoutPanel1.Controls.Add(txtPassword, 1, 2);
            TableLayoutPanel1.Controls.Add(pibInfo, 3, 1);
            TableLayoutPanel1.Controls.Add(btnChangePassword, 1, 4);
            TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // btnCancel
            // 
            btnCancel.DialogResult = DialogResult.Cancel;
            resources.ApplyResources(btnCancel, "btnCancel");
            btnCancel.Name = "btnCancel";
            // 
            // btnOK
            // 
            resources.ApplyResources(btnOK, "btnOK");
            btnOK.Name = "btnOK";
            // 
            // lblPassword
            // 
            TableLayoutPanel1.SetColumnSpan(lblPassword, 2);
            resources.ApplyResources(lblPassword, "lblPassword");
            lblPassword.Name = "lblPassword";
            // 
            // txtPassword
            // 
            TableLayoutPanel1.SetColumnSpan(txtPassword, 3);
            resources.ApplyResources(txtPassword, "txtPassword");
            txtPassword.Name = "txtPassword";
            txtPassword.Properties.PasswordChar = '*';
            // 
            // pibInfo
            // 
            resources.ApplyResources(pibInfo, "pibInfo");
            pibInfo.EditValue = Resources.about_16;
            pibInfo.Name = "pibInfo";
            pibInfo.Properties.Appearance.BackColor = SystemColors.Control;
            pibInfo.Properties.Appearance.Options.UseBackColor = true;
            pibInfo.Properties.BorderStyle = BorderStyles.NoBorder;
            pibInfo.Properties.SizeMode = PictureSizeMode.Zoom;
            pibInfo.ToolTipController = ToolTip1;
            // 
            // btnChangePassword
            // 
            resources.ApplyResources(btnChangePassword, "btnChangePassword");
            btnChangePassword.Name = "btnChangePassword";
            // 
            // frmUnlock
            // 
            AcceptButton = btnOK;
            resources.ApplyResources(this, "$this");
            AutoScaleMode = AutoScaleMode.Font;
            CancelButton = btnCancel;
            Controls.Add(TableLayoutPanel1);
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "frmUnlock";
            TableLayoutPanel1.ResumeLayout(false);
            TableLayoutPanel1.PerformLayout();
            ((ISupportInitialize) txtPassword.Properties).EndInit();
            ((ISupportInitialize) pibInfo.Properties).EndInit();
            ResumeLayout(false);
        }

        #endregion
    }
}
