/*
 * Outcome of LicenseManager's last check, kept in LicenseData.State.
 */
namespace Norverio.Common
{
    public enum EnumLicenseState
    {
        NoLicense = 0,
        Valid = 1,
        Trial = 2,
        MaintenanceExpired = 3
    }
}
