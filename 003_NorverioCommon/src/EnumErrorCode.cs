namespace Norverio.Common
{
    /// <summary>
    /// The code in a server's "ERROR[code] text" answer.
    /// </summary>
    public enum EnumErrorCode
    {
        MaximumSeatsUsed = 1,
        MaintenanceExpired = 2,
        NoLicenseFileFound = 3,
        InvalidRequest = 4,
        UnexpectedError = 5,
        LicenseExpired = 6
    }
}
