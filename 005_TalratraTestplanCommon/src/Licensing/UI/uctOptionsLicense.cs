/*
 * Lets a user choose local, network or cloud licensing and edit that mode's parameters, reading
 * from and writing to a license settings handler. Init must run first: it fetches the handler,
 * snapshots the stored values into the private fields and selects the matching radio button.
 * UpdateControlStatus then enables inputs from the admin flag and the selected mode, and runs
 * again on each radio change or admin toggle. Save writes the chosen mode back, sets
 * RestartRequired by comparing against the snapshot, and refreshes the snapshot.
 */
using Talratra.Testplan.Common.Licensing.Settings;
using Talratra.Testplan.Common.Options;
using System;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Licensing.UI
{
    public partial class uctOptionsLicense : UserControl, IOptionsControl
    {
        /// <summary>
        /// Null until Init; Save and UpdateInitialValues depend on it.
        /// </summary>
        private SettingsHandler _licenseSettingsHandler;
        /// <summary>
        /// Starts false, so every input stays disabled and Save does nothing until
        /// ChangeAdminMode(true).
        /// </summary>
        private bool _isAdminModeActive;
        private bool _isRestartRequired;

        /// <summary>
        /// Snapshot of the stored settings; Save compares the inputs against it to decide whether a
        /// restart is needed.
        /// </summary>
        private string _licenseMode;
        private string _licenseServer;
        private int _licensePort;
        private int _licenseTimeOut;
        private string _licenseNumber;


        public event SettingsChangedHandler SettingsChanged;

        public uctOptionsLicense()
        {
            InitializeComponent();
            // No handler is attached to the cloud button; because all three share radio group 1,
            // moving to or from cloud also changes local or network, which raises one of these
            // handlers.
            rdbNetworkLicensing.CheckedChanged += RdbNetworkLicensing_CheckedChanged;
            rdbLocalLicense.CheckedChanged += RdbLocalLicense_CheckedChanged;
        }

        public void Init(ISettingsHandler settingsHandler)
        {
            // A handler that is not a SettingsHandler makes this cast throw; a null result fails
            // in UpdateInitialValues.
            _licenseSettingsHandler = (SettingsHandler)settingsHandler.GetCustomSettingsHandlerByName("LicenseSettingsHandler");

            UpdateInitialValues();

            // Case-insensitive, so "network" selects the network branch; any value other than
            // NETWORK or CLOUD falls to local.
            switch (_licenseMode.ToUpperInvariant())
            {
                case "NETWORK":
                    rdbLocalLicense.Checked = false;
                    rdbNetworkLicensing.Checked = true;
                    rdbCloudLicensing.Checked = false;
                    txtServerName.Text = _licenseServer;
                    numPort.Value = _licensePort;
                    numTimeOut.Value = _licenseTimeOut;
                    txtLicenseNumber.Text = "";
                    break;
                case "CLOUD":
                    rdbLocalLicense.Checked = false;
                    rdbNetworkLicensing.Checked = false;
                    rdbCloudLicensing.Checked = true;
                    txtLicenseNumber.Text = _licenseNumber;
                    txtServerName.Text = "";
                    // The unused mode's inputs get neutral values; the timeout uses 10 because the
                    // designer sets that as its minimum.
                    numPort.Value = 0;
                    numTimeOut.Value = 10;
                    break;
                default:
                    rdbLocalLicense.Checked = true;
                    rdbNetworkLicensing.Checked = false;
                    rdbCloudLicensing.Checked = false;
                    txtServerName.Text = "";
                    numPort.Value = 0;
                    numTimeOut.Value = 10;
                    txtLicenseNumber.Text = "";
                    break;
            }
            UpdateControlStatus();
        }

        private void UpdateInitialValues()
        {
            _licenseMode = _licenseSettingsHandler.LicenseMode;
            _licenseServer = _licenseSettingsHandler.ServerName;
            _licensePort = _licenseSettingsHandler.Port;
            _licenseTimeOut = _licenseSettingsHandler.TimeOut;
            _licenseNumber = _licenseSettingsHandler.CustomerNumber;
            // Fills every input; the switch in Init then blanks the fields the selected mode does
            // not use.
            txtLicenseNumber.Text = _licenseNumber;
            txtServerName.Text = _licenseServer;
            numPort.Value = _licensePort;
            numTimeOut.Value = _licenseTimeOut;
        }

        private void UpdateControlStatus()
        {
            rdbLocalLicense.Enabled = _isAdminModeActive;
            rdbNetworkLicensing.Enabled = _isAdminModeActive;
            rdbCloudLicensing.Enabled = _isAdminModeActive;

            // An input is editable only in admin mode with its own mode selected; for example,
            // admin plus cloud enables just the license number.
            txtLicenseNumber.Enabled = _isAdminModeActive && rdbCloudLicensing.Checked;
            txtServerName.Enabled = _isAdminModeActive && rdbNetworkLicensing.Checked;
            numPort.Enabled = _isAdminModeActive && rdbNetworkLicensing.Checked;
            numTimeOut.Enabled = _isAdminModeActive && rdbNetworkLicensing.Checked;
        }

        public void Save()
        {
            // Outside admin mode neither the handler nor RestartRequired changes.
            if (!_isAdminModeActive) return;

            // If none is checked the mode is LOCAL; cloud is tested last, so it wins if both later
            // checks pass.
            string newLicenseMode = "LOCAL";
            if (rdbNetworkLicensing.Checked) newLicenseMode = "NETWORK";
            if (rdbCloudLicensing.Checked) newLicenseMode = "CLOUD";

            // Text is trimmed before comparing, so " srv" against a stored "srv" does not count as
            // a change; a port moving from 4000 to 4001 does.
            _isRestartRequired = !(newLicenseMode == _licenseMode &&
                                   _licenseServer == txtServerName.Text.Trim() &&
                                   _licensePort == numPort.Value &&
                                   _licenseTimeOut == numTimeOut.Value &&
                                   _licenseNumber == txtLicenseNumber.Text.Trim());

            _licenseSettingsHandler.LicenseMode = newLicenseMode;
            // Values belonging to the unselected modes are reset to the same neutral values Init
            // shows.
            if (rdbLocalLicense.Checked)
            {
                _licenseSettingsHandler.CustomerNumber = "";
                _licenseSettingsHandler.ServerName = "";
                _licenseSettingsHandler.Port = 0;
                _licenseSettingsHandler.TimeOut = 10;
            }
            else if (rdbNetworkLicensing.Checked)
            {
                _licenseSettingsHandler.CustomerNumber = "";
                _licenseSettingsHandler.ServerName = txtServerName.Text.Trim();
                _licenseSettingsHandler.Port = (int)numPort.Value;
                _licenseSettingsHandler.TimeOut = (int)numTimeOut.Value;
            }
            else
            {
                _licenseSettingsHandler.CustomerNumber = txtLicenseNumber.Text.Trim();
                _licenseSettingsHandler.ServerName = "";
                _licenseSettingsHandler.Port = 0;
                _licenseSettingsHandler.TimeOut = 10;
            }
            _licenseSettingsHandler.Save();
            // Refreshes the snapshot so later comparisons are made against what was just stored.
            UpdateInitialValues();
        }

        public string DisplayName => Properties.Resources.Options_Section_Licensing;

        /// <summary>
        /// Reflects the last admin Save; false before any.
        /// </summary>
        public bool RestartRequired => _isRestartRequired;

        /// <summary>
        /// Re-evaluates which inputs are enabled immediately.
        /// </summary>
        public void ChangeAdminMode(bool Enabled)
        {
            _isAdminModeActive = Enabled;
            UpdateControlStatus();
        }

        public void OnDisplayed()
        { }

        private void RdbLocalLicense_CheckedChanged(object sender, EventArgs e)
        {
            UpdateControlStatus();
        }

        private void RdbNetworkLicensing_CheckedChanged(object sender, EventArgs e)
        {
            UpdateControlStatus();
        }


        public bool SaveOnChange => false;

        public void NotifySettingsChanged(EnumOptionChangedSource source)
        { }
    }
}
