/*
 * Carries the outcome of one license check: its state, an optional maintenance date, and an error
 * flag with message.
 */
using System;

namespace Norverio.Common
{
    public class CheckLicenseResult
    {
        public EnumLicenseState LicenseState { get; set; }
        public string ErrorMessage { get; set; } = "";
        public DateTime? MaintenanceDate { get; set; }
        public bool HasError { get; set; }
    }
}
