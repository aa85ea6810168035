/*
 * License message dialog with links to request a license, activate one, and open connection
 * settings. Init stores the context the link handlers need and decides which links are visible.
 * The handlers branch on Settings.Mode: Key mode works with a request URL and a typed key, while
 * other modes use an e-mail request and a .lic file. Results go back through Settings.Key or
 * LicenseFileName, and the user is told to restart.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using Norverio.Common.Properties;

namespace Norverio.Common.UI
{
    public partial class frmMessage : Form
    {
        private string _computerId;
        private string _productNameLong;
        private string _errorTitle;
        private string _infoTitle;
        private string _version;
        private Settings _settings;

        public frmMessage()
        {
            InitializeComponent();
            lblActiveLicense.LinkClicked += LblActiveLicense_LinkClicked;
            lblRequestLicense.LinkClicked += LblRequestLicense_LinkClicked;
            lblSettings.LinkClicked += LblSettings_LinkClicked;
            btnOK.Click += BtnOK_Click;
        }


        public void Init(string title, string message, Icon icon, EnumLicenseMode mode, string computerId, string version, string productNameLong, string errorTitle, string infoTitle, Settings settings)
        {
            _computerId = computerId;
            _productNameLong = productNameLong;
            _errorTitle = errorTitle;
            _infoTitle = infoTitle;
            _version = version;
            _settings = settings;
            Icon = icon;
            Text = title;
            lblMessage.Text = message;
            // Visibility uses the mode argument, while the click handlers branch on
            // _settings.Mode.
            lblActiveLicense.Visible = mode == EnumLicenseMode.Local || mode == EnumLicenseMode.Key;
            lblRequestLicense.Visible = mode == EnumLicenseMode.Local || mode == EnumLicenseMode.Key;
            // The settings link appears when Network or Cloud is among the available modes,
            // whatever the current mode is.
            lblSettings.Visible = _settings.AvailableModes.Any(m => m == EnumLicenseMode.Network || m == EnumLicenseMode.Cloud);
        }

        /// <summary>
        /// Null until the user picks a file in the activate handler; the caller reads it after the
        /// dialog closes.
        /// </summary>
        public string LicenseFileName { get; private set; }

        private void BtnOK_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.OK;
            Close();
        }
        private void LblRequestLicense_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            if (_settings.Mode == EnumLicenseMode.Key)
            {
                var psi = new ProcessStartInfo(_settings.KeyRequestUrl)
                {
                    UseShellExecute = true
                };

                // Copied before launching, so the URL is on the clipboard even if Process.Start
                // fails.
                Clipboard.SetText(_settings.KeyRequestUrl);
                
                try
                {
                    Process.Start(psi);
                }
                catch (Exception)
                {
                    MessageBox.Show(Resources.Message_ErrorRequestKey, _settings.MessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            else
            {
                // Fills placeholders in the resource templates; {n} becomes %0A, the URL-encoded
                // line feed a mailto body needs, while other characters are appended unencoded.
                var subject = Resources.CodeRequest_Subject;
                subject = subject.Replace("{VERSION}", _version);
                subject = subject.Replace("{PRODUCT}", _productNameLong);
                var body = Resources.CodeRequest_Body;
                body = body.Replace("{PRODUCT}", _productNameLong);
                body = body.Replace("{HOSTNAME}", System.Environment.MachineName);
                body = body.Replace("{MAC}", _computerId);
                body = body.Replace("{n}", "%0A");

                var sbMailto = new StringBuilder();
                sbMailto.Append("mailto:info@vendor.example");
                sbMailto.Append("?subject=").Append(subject);
                sbMailto.Append("&body=").Append(body);
                var psi = new ProcessStartInfo(sbMailto.ToString())
                {
                    UseShellExecute = true
                };
                try
                {
                    Process.Start(psi);
                }
                catch (Exception ex)
                {
                    // {n} and {ERROR} in the template become a newline and the exception message.
                    MessageBox.Show(Resources.Message_ErrorResquestCode.Replace("{n}", Environment.NewLine).Replace("{ERROR}", ex.Message.ToString()), _errorTitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                // Runs whether or not the launch worked and turns %0A back into real newlines; for
                // example, 'Host: {HOSTNAME}{n}MAC: {MAC}' becomes 'Host: PC1%0AMAC: X' in the URL
                // and two lines on the clipboard.
                Clipboard.SetText(body.Replace("%0A", Environment.NewLine));
            }

        }

        private void LblActiveLicense_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            if (_settings.Mode == EnumLicenseMode.Key)
            {
                var frm = new frmKey();
                frm.Init(_settings);
                if (frm.ShowDialog() == DialogResult.OK)
                {
                    // Stores the entered key in the shared Settings, then shows the restart
                    // message.
                    _settings.Key = frm.Key;
                    MessageBox.Show(Resources.Message_Restart, _settings.MessageBoxInfoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
            else
            {
                var dlg = new OpenFileDialog();
                // Only .lic files are offered, and CheckFileExists rejects names of missing files.
                dlg.Filter = Resources.LicenseFileFilter.Trim() + " (*.lic)|*.lic";
                dlg.CheckFileExists = true;
                if (dlg.ShowDialog() == DialogResult.OK)
                {
                    LicenseFileName = dlg.FileName;
                    MessageBox.Show(Resources.Message_Restart, _infoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
        }

        private void LblSettings_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            var frm = new frmSettings();
            frm.Init(_settings);

            if (frm.ShowDialog() == DialogResult.OK)
            {
                // frmSettings writes back through Save only on OK.
                frm.Save(_settings);
            }
        }

    }
}
