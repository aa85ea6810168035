/*
 * Loads and saves license connection settings (mode, server, port, timeout, customer number,
 * license file) as a LicenseSettings XML file in the common settings folder. Construction loads at
 * once. If no file exists there yet, a default file from the installation folder is copied in
 * first; if that file is missing or cannot be copied, the built-in defaults stay. Save writes the
 * current properties as a single row, and changing the folder or file name reloads from the new
 * location.
 */
using System;
using System.IO;
using Talratra.Settings.Forms;

namespace Talratra.Testplan.Common.Licensing.Settings
{
    /// <summary>
    /// Enthält die Lizenzeinstellungen
    /// </summary>
    public class SettingsHandler : ICustomSettingsHandler
    {
        public const string SETTINGSHANDLER_NAME = "LicenseSettingsHandler";

        /// <summary>
        /// Looked up in the installation folder only when the settings file itself is missing.
        /// </summary>
        private const string
            DEFAULTSETTINGS_FILENAME = "DefaultLicense.Settings.xml";

        private string _installationPath;
        private string _settingsFileName;

        public string LicenseMode { get; set; } = "LOCAL";
        public string ServerName { get; set; } = "";
        public int Port { get; set; } = 8081;
        public int TimeOut { get; set; } = 10;
        public string CustomerNumber { get; set; } = "";
        public string LicenseFile { get; set; } = "";

        public SettingsHandler(string settingsFileName, string commonSettingsPath, string installationPath)
        {
            _settingsFileName = settingsFileName;
            CommonSettingsPath = commonSettingsPath;
            _installationPath = installationPath;
            InitSettings();
        }

        public string FileName
        {
            // Recomputed on every read from the current folder and file name, so changing either
            // one moves the target.
            get { return Path.Combine(CommonSettingsPath, _settingsFileName); }
        }

        public string CommonSettingsPath { get; set; }

        private void InitSettings()
        {
            // Only mode, server, port and timeout are reset here; CustomerNumber and LicenseFile
            // keep their current values when a reload finds no file or a null column.
            LicenseMode = "LOCAL";
            ServerName = "";
            Port = 8081;
            TimeOut = 10;

            if (!File.Exists(FileName))
            {
                string defaultSettingsFile =
                    Path.Combine(_installationPath, DEFAULTSETTINGS_FILENAME);

                if (!File.Exists(defaultSettingsFile))
                    return;

                try
                {
                    //Testplan Common Settingsverzeichnis enthält noch keine Editor Settings
                    //=> Defaultsettingsdatei kopieren
                    File.Copy(defaultSettingsFile, FileName);
                }
                catch (Exception)
                {
                    // Any copy failure leaves the reset defaults in place and skips reading.
                    return;
                }
            }

            LicenseSettings settings = new LicenseSettings();
            // Errors raised by ReadXml are not caught here, so they propagate out of the
            // constructor or ReloadSettings.
            settings.ReadXml(FileName);

            // Only the first Licensing row is used; an empty table keeps the defaults.
            if (settings.Licensing.Rows.Count == 0)
                return;

            LicenseSettings.LicensingRow row =
                (LicenseSettings.LicensingRow) settings.Licensing.Rows[0];

            if (row == null)
                return;

            // Each column is copied only when it is not null, so a file without a Port value keeps
            // 8081.
            if (!row.IsModeNull())
                LicenseMode = row.Mode;
            if (!row.IsServerNameNull())
                ServerName = row.ServerName;
            if (!row.IsPortNull())
                Port = row.Port;
            if (!row.IsTimeOutNull())
                TimeOut = row.TimeOut;
            if (!row.IsCustomerNumberNull())
                CustomerNumber = row.CustomerNumber;
            if (!row.IsLicenseFileNull())
                LicenseFile = row.LicenseFile;
        }

        /// <summary>
        /// Builds a fresh data set holding a single row, so the written file contains only the
        /// current values; the target folder is not created here.
        /// </summary>
        public void Save()
        {
            LicenseSettings settings = new LicenseSettings();
            LicenseSettings.LicensingRow row = settings.Licensing.NewLicensingRow();

            row.Mode = LicenseMode;
            row.ServerName = ServerName;
            row.Port = Port;
            row.TimeOut = TimeOut;
            row.CustomerNumber = CustomerNumber;
            row.LicenseFile = LicenseFile;

            settings.Licensing.AddLicensingRow(row);

            settings.WriteXml(FileName);
        }

        #region ICustomSettingsHandler Member

        public string Name
        {
            get { return SETTINGSHANDLER_NAME; }
        }

        public void ReloadSettings()
        {
            InitSettings();
        }

        public void UpdateCommonSettingsPath(string newSettingsPath)
        {
            // The old path is captured before CommonSettingsPath changes, because FileName is
            // derived from it on every read.
            string oldFile = FileName;
            CommonSettingsPath = newSettingsPath;
            string newFile = FileName;

            // Copies only when the new location has no file yet, so an existing file there wins;
            // copy failures are ignored and the reload uses whatever exists at the new path.
            if (File.Exists(oldFile) && !File.Exists(newFile))
            {
                try
                {
                    File.Copy(oldFile, newFile);
                }
                catch (Exception)
                {
                    //Ignore
                }
            }

            ReloadSettings();
        }

        /// <summary>
        /// Nothing is copied under the new name; the reload reads that file if it exists, otherwise
        /// it tries the installation default.
        /// </summary>
        public void UpdateSettingsFileName(string newSettingsFileName)
        {
            _settingsFileName = newSettingsFileName;
            ReloadSettings();
        }

        #endregion
    }
}
