/*
 * Request and response shapes for the trial-license POST. GetTrialLicense switches on TrialState
 * and offsets the current time by RemainingDays minus 30.
 */
using System;

namespace Norverio.Common.Cloud.Model
{
    public class TrialLicenseModel
    {
        public string ProductCode { get; set; }
        public string ComputerId { get; set; }
        public string ComputerName { get; set; }
        public DateTime BuildDate { get; set; }
    }

    public class TrialLicenseResultModel
    {
        public int TrialState{ get; set; }
        public int RemainingDays { get; set; }
        public string Message { get; set; }
    }
}
