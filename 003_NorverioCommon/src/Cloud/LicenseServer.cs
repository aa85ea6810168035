/*
 * Answers license requests through a web service. Each public call hex-decodes and decrypts a
 * semicolon-separated request with the fixed key and IV, then posts JSON to an api/license
 * endpoint and blocks on the async result. Successful license and trial replies are encrypted and
 * hex-encoded with the same pair. Errors come back as plain text starting with ERROR. HTTP
 * failures surface as exceptions from the blocking waits.
 */
using Norverio.Common.Cloud.Model;
using Norverio.LicenseService.Interfaces;
using Newtonsoft.Json;
using Talratra.Security;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Http;
using System.Net.Http.Formatting;
using System.Text;
using System.Threading.Tasks;

namespace Norverio.Common.Cloud
{
    public class LicenseServer: ILicenseServer
    {
        // Placeholder values, as in the VB LicenseHandler (an all-zero key is a weak TripleDES key that is refused).
        private byte[] COMMKEY = new byte[] { 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24 };
        /// <summary>
        /// Every request and reply in this class uses this key and IV, so the requesting side must
        /// use the same pair or decryption fails.
        /// </summary>
        private byte[] COMMIV = new byte[] { 1, 2, 3, 4, 5, 6, 7, 8 };
        
        private Settings _settings;

        public LicenseServer(Settings settings)
        {
            _settings = settings;
        }

        public string GetLicense(string LicenseRequest)
        {
            // Empty fields are dropped before trimming, so positions shift: a decrypted "A;B;;C;D"
            // gives args A, B, C, D. Fewer than four fields throws ArgumentOutOfRangeException at
            // the indexing below.
            List<string> args = Encryption.Decrypt(Encryption.HexStrToByte(LicenseRequest), COMMKEY, COMMIV).Split(new char[] { ';' }).Where(e => !string.IsNullOrEmpty(e)).Select(e => e.Trim()).ToList();
            var productCode = args[0];
            var sessionGuid = args[1];
            var productVersion = args[2];
            // The fourth field must be a tick count: a non-numeric value throws FormatException
            // and an out-of-range one throws ArgumentOutOfRangeException. Date drops the time of
            // day.
            var buildDate = new DateTime(Convert.ToInt64(args[3])).Date;

            var sb = new StringBuilder();
            EnumErrorCode errorCode = EnumErrorCode.UnexpectedError;
            // A blank customer number or the fixed literal is rejected before any network call,
            // with an unencrypted error text.
            if (string.IsNullOrWhiteSpace(_settings.CustomerNumber) || string.Equals(_settings.CustomerNumber,   "123456"))
            {
                errorCode = EnumErrorCode.NoLicenseFileFound;
                sb.Append(string.Format("ERROR[{0}] Invalid license number.", (int)errorCode));
                return sb.ToString();
            }

            // Blocking on Result turns any exception from the request, including one for a
            // non-success status, into an AggregateException thrown here.
            var result = CheckLicenseAsync(buildDate, "00000", productCode, _settings.CustomerNumber, sessionGuid).Result;
            if(result.LicenseState == 1)
            {
                // The success layout is sessionGuid;LicenseId, plus ;MaintenanceTicks only when
                // the service sent a maintenance date, so readers must accept two or three fields.
                sb.Append(sessionGuid).Append(";");
                sb.Append(result.LicenseId.ToString());

                if (result.MaintenanceDate.HasValue)
                {
                    sb.Append(";").Append(result.MaintenanceDate.Value.Ticks.ToString());
                }
                return Encryption.ByteToHexStr(Encryption.Encrypt(sb.ToString(), COMMKEY, COMMIV));
            }
            else
            {
                // Any state outside 2 to 7, such as 0, reports UnexpectedError.
                switch (result.LicenseState)
                {
                    case 2:
                    case 4:
                        errorCode = EnumErrorCode.InvalidRequest;
                        break;
                    case 3:
                        errorCode = EnumErrorCode.NoLicenseFileFound;
                        break;
                    case 5:
                        errorCode = EnumErrorCode.MaintenanceExpired;
                        break;
                    case 6:
                        errorCode = EnumErrorCode.MaximumSeatsUsed;
                        break;
                    case 7:
                        errorCode = EnumErrorCode.LicenseExpired;
                        break;
                    default:
                        errorCode = EnumErrorCode.UnexpectedError;
                        break;
                }
                // The numeric code goes in brackets, followed by the service message. A null
                // Message leaves just the prefix, since concatenating null adds nothing.
                sb.Append(string.Format("ERROR[{0}] ", (int)errorCode) + result.Message);
                return sb.ToString();
            }
        }

        public string GetTrialLicense(string LicenseRequest)
        {
            // Trial requests need a fifth field, the computer name; with the same empty-field
            // filtering, fewer than five fields throws at args[4].
            List<string> args = Encryption.Decrypt(Encryption.HexStrToByte(LicenseRequest), COMMKEY, COMMIV).Split(new char[] { ';' }).Where(e => !string.IsNullOrEmpty(e)).Select(e => e.Trim()).ToList();
            var productCode = args[0];
            var sessionGuid = args[1];
            var productVersion = args[2];
            string buildDateTicks = args[3];
            string computerName = args[4];
            var buildDate = new DateTime(Convert.ToInt64(buildDateTicks)).Date;

            var result = GetTrialLicenseAsync(buildDate, "00000", computerName, sessionGuid).Result;
            var sb = new StringBuilder();
            // The end date is the current local time offset by RemainingDays minus 30: 45
            // remaining days gives 15 days from now, and 10 gives 20 days ago.
            var endDateTicks = DateTime.Now.AddDays(result.RemainingDays - 30);

            bool encrypt = false;
            // States 1 and 4 both build ticks;productCode for encryption, and 2, 3 and 5 give
            // plain error text. Any other state leaves the builder empty, so an empty string is
            // returned.
            switch (result.TrialState)
            {
                case 1:
                    sb.Append(endDateTicks.Ticks).Append(";").Append(productCode);
                    encrypt = true;
                    break;
                case 2:
                    sb.Append("ERROR Unknown product");
                    break;
                case 3:
                    sb.Append("ERROR Invalid license request. Product doesn't support trials.");
                    break;
                case 4:
                    sb.Append(endDateTicks.Ticks).Append(";").Append(productCode);
                    encrypt = true;
                    break;
                case 5:
                    sb.Append("ERROR Invalid license request. Build date is invalid.");
                    break;
            }

            if(encrypt)
                return Encryption.ByteToHexStr(Encryption.Encrypt(sb.ToString(), COMMKEY, COMMIV));
            return sb.ToString();
        }

        public string MachineID()
        {
            return "";
        }


        public void ReturnLicense(string LicenseRequest)
        {
            // Only the third field, taken as the session id, is sent; fewer than three non-empty
            // fields throws here.
            List<string> args = Encryption.Decrypt(Encryption.HexStrToByte(LicenseRequest), COMMKEY, COMMIV).Split(new char[] { ';' }).Where(e => !string.IsNullOrEmpty(e)).Select(e => e.Trim()).ToList();
            var productCode = args[0];
            var version = args[1];
            var sessionguid = args[2];

            // Waiting on Result makes a failing return throw here; the status code it yields is
            // not kept.
            var result = ReturnLicenseAsync(sessionguid).Result;
        }

        public string StatusInquiry()
        {
            return "";
        }

        /// <summary>
        /// Builds a new client per request with the configured base URL, JSON as the only Accept
        /// type and an X-Api-Key header. A relative or malformed WebServiceUrl makes the Uri
        /// constructor throw.
        /// </summary>
        private HttpClient GetClient()
        {
            HttpClient client = new HttpClient
            {
                BaseAddress = new Uri(_settings.WebServiceUrl)
            };
            client.DefaultRequestHeaders.Accept.Clear();
            client.DefaultRequestHeaders.Accept.Add(new System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("application/json"));
            client.DefaultRequestHeaders.Add("X-Api-Key", "YOUR_API_KEY");

            return client;
        }
        private async Task<System.Net.HttpStatusCode> ReturnLicenseAsync(string sessionid)
        {
            // The session id must parse as a Guid, or FormatException is thrown before any
            // request. It is sent both in the query string and as the JSON body.
            Guid id = new Guid(sessionid);
            var payload = new StringContent(JsonConvert.SerializeObject(id), Encoding.UTF8, "application/json");

            var client = GetClient();

            HttpResponseMessage response = await client.PostAsync("api/license/returnlicense?id=" + id.ToString(), payload).ConfigureAwait(false);
            response.EnsureSuccessStatusCode();
            return response.StatusCode;
        }
        private async Task<TrialLicenseResultModel> GetTrialLicenseAsync(DateTime buildDate, string computerId, string computerName, string productCode)
        {
            TrialLicenseResultModel result = null;
            var client = GetClient();
            var payload = new StringContent(JsonConvert.SerializeObject(new TrialLicenseModel() { BuildDate = buildDate, ComputerId = computerId, ComputerName = computerName, ProductCode = productCode }), Encoding.UTF8, "application/json");

            // EnsureSuccessStatusCode throws HttpRequestException on any non-success status before
            // the body is read.
            HttpResponseMessage response = await client.PostAsync("api/license/triallicense", payload).ConfigureAwait(false);
            response.EnsureSuccessStatusCode();

            if (response.IsSuccessStatusCode)
            {
                result = await response.Content.ReadAsAsync<TrialLicenseResultModel>();
            }
            return result;
        }
        private async Task<CheckLicenseResultModel> CheckLicenseAsync(DateTime buildDate, string computerId, string computerName, string customerNumber, string productCode)
        {
            CheckLicenseResultModel result = null;

            var client = GetClient();
            // ToUniversalTime treats the unspecified-kind build date as local time, so east of UTC
            // the date moves back a day: local midnight on the 10th at UTC+2 becomes 22:00 on the
            // 9th, and Date keeps the 9th. The trial request sends its date unconverted.
            var payload = new StringContent(JsonConvert.SerializeObject(new CheckLicenseModel() {
                BuildDate = buildDate.ToUniversalTime().Date, 
                ComputerId = computerId, 
                ComputerName = computerName, 
                CustomerNumber = customerNumber, 
                ProductCode = productCode
            }), Encoding.UTF8, "application/json");

            HttpResponseMessage response = await client.PostAsync("api/license/checklicense", payload).ConfigureAwait(false);
            response.EnsureSuccessStatusCode();

            if (response.IsSuccessStatusCode)
            {
                result = await response.Content.ReadAsAsync<CheckLicenseResultModel>();
            }
            return result;
        }
        
    }
}
