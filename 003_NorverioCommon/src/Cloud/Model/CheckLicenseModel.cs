/*
 * Request and response shapes for the check-license POST. Newtonsoft serializes the request, and
 * ReadAsAsync fills the result, whose LicenseState code and optional MaintenanceDate shape the
 * reply GetLicense builds.
 */
using System;

namespace Norverio.Common.Cloud.Model
{
    public class CheckLicenseModel
    {
        public string ProductCode { get; set; }
        public string CustomerNumber { get; set; }
        public string ComputerId { get; set; }
        public string ComputerName { get; set; }
        public DateTime BuildDate { get; set; }      
    }
   

    public class CheckLicenseResultModel
    {
        public int LicenseState { get; set; }
        public Guid LicenseId { get; set; }
        public string Message { get; set; }
        public DateTime? MaintenanceDate { get; set; }
    }
}
