/*
 * Grants licenses from a registration key. The key in settings is SHA-512 hashed and looked up in
 * the hash list loaded by KeyServerFactory, and a match yields an encrypted reply with the
 * request's session id and a new Guid. Trial requests go to the optional local server given at
 * construction, and returning a license does nothing.
 */
using Norverio.LicenseService.Interfaces;
using Talratra.Security;
using System.Linq;
using System;
using System.Text;
using System.Security.Cryptography;
using System.Collections.Generic;

namespace Norverio.Common.Key
{
    public class LicenseServer : ILicenseServer
    {
        private Settings _settings;
        private List<string> _hashes;
        private ILicenseServer _localLicenseServer;

        // Placeholder values, as in the VB LicenseHandler (an all-zero key is a weak TripleDES key that is refused).
        private byte[] COMMKEY = new byte[] { 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24 };

        private byte[] COMMIV = new byte[] { 1, 2, 3, 4, 5, 6, 7, 8 };

        public LicenseServer(Settings settings, List<string> hashes, ILicenseServer localLicenseServer)
        {
            _settings = settings;
            _hashes = hashes;
            _localLicenseServer = localLicenseServer;
        }

        public string GetLicense(string LicenseRequest)
        {
            // Parsing matches the cloud server; only the session id is used, but four fields and a
            // numeric tick count are still required, or this throws.
            List<string> args = Encryption.Decrypt(Encryption.HexStrToByte(LicenseRequest), COMMKEY, COMMIV).Split(new char[] { ';' }).Where(e => !string.IsNullOrEmpty(e)).Select(e => e.Trim()).ToList();
            var productCode = args[0];
            var sessionGuid = args[1];
            var productVersion = args[2];
            var buildDate = new DateTime(Convert.ToInt64(args[3])).Date;

            var sb = new StringBuilder();

            if (!String.IsNullOrEmpty(_settings.Key))
            {
                var key = StringToHash(_settings.Key);

                // Contains compares exact strings, so list entries must use the same hex letter
                // case that ByteToHexStr produces for the hash.
                if (_hashes.Contains(key))
                {
                    sb.Append(sessionGuid).Append(";");
                    // A fresh random Guid fills the license id slot, so repeated requests with the
                    // same key get different ids; no maintenance field is added.
                    sb.Append(Guid.NewGuid().ToString());

                    return Encryption.ByteToHexStr(Encryption.Encrypt(sb.ToString(), COMMKEY, COMMIV));
                }
                else
                {
                    sb.Append(string.Format("ERROR[{0}]  Invalid key.", 4));
                    return sb.ToString();
                }
            }
            else
            {
                sb.Append(string.Format("ERROR[{0}]  No registration key found.", 3));
                return sb.ToString();
            }
        }

        public string GetTrialLicense(string LicenseRequest)
        {
            if (_localLicenseServer != null)
                return _localLicenseServer.GetTrialLicense(LicenseRequest);

            // Without a local server, as when TryToGetTrial was off, trial requests get error code
            // 4 in plain text.
            return string.Format("ERROR[{0}]  License Server not initialized.", 4);
        }

        public string MachineID()
        {
            return "";
        }

        public void ReturnLicense(string LicenseRequest)
        {
        }

        public string StatusInquiry()
        {
            return "";
        }

        private string StringToHash(string input)
        {
            SHA512 sha512 = new SHA512CryptoServiceProvider();
            var utf8 = new UTF8Encoding();
            byte[] inputBytes = utf8.GetBytes(input);
            return Encryption.ByteToHexStr(sha512.ComputeHash(inputBytes));
        }
    }
}
