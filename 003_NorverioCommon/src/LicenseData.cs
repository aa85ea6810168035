namespace Norverio.Common
{
    public class LicenseData
    {
        /// <summary>
        /// The id the license server gives for this computer; empty until a check has reached a server.
        /// </summary>
        public string ComputerId { get; set; } = "";
        public EnumLicenseState State { get; set; } = EnumLicenseState.NoLicense;
    }
}
