using System;
using System.Linq;
using System.Windows.Forms;
using Norverio.Common.Properties;

namespace Norverio.Common.UI
{
    /// <summary>
    /// License mode among Settings.AvailableModes, the network server (name, port, timeout) and the
    /// customer number of the cloud service.
    /// </summary>
    public partial class frmSettings : Form
    {
        public frmSettings()
        {
            InitializeComponent();
            cboMode.SelectedIndexChanged += (sender, e) => UpdateControls();
        }

        /// <summary>
        /// Call before ShowDialog: fills the controls from the settings.
        /// </summary>
        public void Init(Settings settings)
        {
            Icon = settings.ApplicationIcon;
            Text = settings.ApplicationName + " - " + Resources.Title_Settings;
            cboMode.Items.AddRange(settings.AvailableModes.Distinct().Cast<object>().ToArray());
            cboMode.SelectedItem = settings.Mode;
            txtServerName.Text = settings.ServerName;
            // Setting Value outside Minimum..Maximum throws, so the values are clamped.
            numPort.Value = Math.Min(Math.Max(numPort.Minimum, settings.Port), numPort.Maximum);
            numTimeOut.Value = Math.Min(Math.Max(numTimeOut.Minimum, settings.RemoteTimeOut), numTimeOut.Maximum);
            txtCustomerNumber.Text = settings.CustomerNumber;
            UpdateControls();
        }

        /// <summary>
        /// Writes the edited values back; the mode only when one is selected.
        /// </summary>
        public void Save(Settings settings)
        {
            if (cboMode.SelectedItem != null)
                settings.Mode = (EnumLicenseMode)cboMode.SelectedItem;
            settings.ServerName = txtServerName.Text;
            settings.Port = (int)numPort.Value;
            settings.RemoteTimeOut = (int)numTimeOut.Value;
            settings.CustomerNumber = txtCustomerNumber.Text;
        }

        private void UpdateControls()
        {
            var mode = cboMode.SelectedItem as EnumLicenseMode?;
            txtServerName.Enabled = numPort.Enabled = numTimeOut.Enabled = mode == EnumLicenseMode.Network;
            txtCustomerNumber.Enabled = mode == EnumLicenseMode.Cloud;
        }
    }
}
