/*
 * A plain property bag shared by LicenseManager, NetworkServerFactory and frmSettings. Each reads
 * the values it needs and writes back what a dialog or a successful trial changes, so one instance
 * must be passed to all of them.
 */
using System.Collections.Generic;
using System.Drawing;

namespace Norverio.Common
{
    /// <summary>
    /// Held by reference, so what the dialogs change (mode, server, port, timeout, customer number,
    /// license file, key, trial code) is seen by the caller, who saves it.
    /// </summary>
    public class Settings
    {
        public string ApplicationName { get; set; }
        public Icon ApplicationIcon { get; set; }
        public string MessageBoxErrorTitle { get; set; }
        public string MessageBoxInfoTitle { get; set; }
        public EnumLicenseMode Mode { get; set; }
        /// <summary>
        /// frmSettings lists each distinct mode once.
        /// </summary>
        public List<EnumLicenseMode> AvailableModes { get; } = new List<EnumLicenseMode>();
        public string ServerName { get; set; }
        public int Port { get; set; }
        /// <summary>
        /// In seconds: NetworkServerFactory waits this times 1000 ms, and frmSettings shows it
        /// clamped to 1..1000.
        /// </summary>
        public int RemoteTimeOut { get; set; } = 10;
        public string WebServiceUrl { get; set; }
        public string CustomerNumber { get; set; }
        public string Version { get; set; }
        /// <summary>
        /// Sent hex-encoded as the version field of each request.
        /// </summary>
        public byte[] LicKey { get; set; }
        public string LocalHash { get; set; }
        public string LicenseFile { get; set; }
        public string TrialFile { get; set; }
        public string TrialCode { get; set; }
        /// <summary>
        /// Read only when the server answers code 3, NoLicenseFileFound.
        /// </summary>
        public bool TryToGetTrial { get; set; } = true;
        public string Key { get; set; }
        public string KeyDatabaseFileName { get; set; }
        public string KeyDatabaseFileHash { get; set; }
        public string KeyRequestUrl { get; set; }
        public string ProductCode { get; set; }
        /// <summary>
        /// When null or empty, Environment.MachineName is sent instead.
        /// </summary>
        public string ClientMachine { get; set; }
        /// <summary>
        /// Path of a file whose last write time is sent as the build date ticks.
        /// </summary>
        public string BuildDateAssembly { get; set; }
    }
}
