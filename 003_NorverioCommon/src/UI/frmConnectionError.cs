/*
 * Dialog shown after a failed server connection that lets the user edit server name, port and
 * timeout, then retry or cancel. The caller fills it with Init, shows it, and on an OK result
 * reads ServerName, Port and TimeOut.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Norverio.Common.UI
{
    public partial class frmConnectionError : Form
    {
        public frmConnectionError()
        {
            InitializeComponent();
            // Caps the port at 65535, below the designer's limit of 100000.
            numPort.Maximum = ushort.MaxValue;
            btnRetry.Click += BtnRetry_Click;
            btnCancel.Click += BtnCancel_Click;
            txtServerName.TextChanged += TxtServerName_TextChanged;
        }

        public void Init(Icon icon, string title, string message, string serverName, int port, int timeout)
        {
            Icon = icon;
            Text = title;
            txtServerName.Text = serverName;
            // Clamps into the control's range because setting NumericUpDown.Value outside
            // Minimum..Maximum throws; for example, port 70000 becomes 65535, timeout 0 becomes 1
            // and timeout 5000 becomes 1000.
            numPort.Value = Math.Min(Math.Max(numPort.Minimum, port), numPort.Maximum);
            numTimeOut.Value = Math.Min(Math.Max(numTimeOut.Minimum, timeout), numTimeOut.Maximum);
            lblErrorMessage.Text = message;

            // Needed when the new text equals the old text, because TextChanged then does not
            // fire.
            UpdateButtonStatus();
        }

        public string ServerName
        {
            get
            {
                return txtServerName.Text;
            }
        }

        public int Port
        {
            get
            {
                return (int)numPort.Value;
            }
        }

        public int TimeOut
        {
            get
            {
                return (int)numTimeOut.Value;
            }
        }

        private void UpdateButtonStatus()
        {
            // Retry stays disabled while the server name is empty or whitespace only.
            btnRetry.Enabled = !string.IsNullOrWhiteSpace(txtServerName.Text);
        }
        
        private void TxtServerName_TextChanged(object sender, EventArgs e)
        {
            UpdateButtonStatus();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        private void BtnRetry_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.OK;
            Close();
        }

    }
}
