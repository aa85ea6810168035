using System;
using System.IO;
using System.Windows.Forms;
using Norverio.Common.Extensions;
using Norverio.Common.Properties;
using Norverio.Common.UI;
using Norverio.LicenseService.Interfaces;
using Talratra.Security;

namespace Norverio.Common
{
    /// <summary>
    /// Checks the license at the server of Settings.Mode, as the VB LicenseManager does: a trial is asked
    /// for when no license was found, refusals are shown in frmMessage, and a network server that cannot
    /// be reached in frmConnectionError, whose Retry checks again with the edited settings.
    /// </summary>
    public class LicenseManager
    {
        // Placeholder values, the same as in Cloud.LicenseServer and Key.LicenseServer: set the shared
        // communication key and IV of the license server.
        private readonly byte[] COMMKEY = { 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24 };
        private readonly byte[] COMMIV = { 1, 2, 3, 4, 5, 6, 7, 8 };

        public event LogMessageHandler LogErrorMessage;
        public event LogMessageHandler LogDebugMessage;
        public event WindowDisplayHandler BeforeWindowDisplay;
        public event WindowDisplayHandler AfterWindowDisplay;

        private readonly Settings _settings;
        private readonly ServerFactoryManager _serverFactoryManager;
        private readonly Logger _log = Logger.GetLogger();
        private ILicenseServer _licenseServer;

        public LicenseManager(Settings settings)
        {
            _settings = settings;
            _serverFactoryManager = new ServerFactoryManager(settings);
            _log.LogErrorMessage += message => LogErrorMessage?.Invoke(message);
            _log.LogDebugMessage += message => LogDebugMessage?.Invoke(message);
        }

        public LicenseData LicenseData { get; } = new LicenseData();

        /// <summary>
        /// Must run before CheckLicense: it builds the license server of the current mode.
        /// </summary>
        public void Init()
        {
            _licenseServer = _serverFactoryManager.GetServerFactory()?.GetLicenseServer();
        }

        public bool CheckLicense(string productCode)
        {
            _log.Debug("LicenseManager.CheckLicense [START]");
            CheckLicenseResult result;
            bool repeat;
            do
            {
                repeat = false;
                result = Check(productCode);
                if (result.HasError)
                {
                    _log.Error("LicenseManager.CheckLicense [ErrorMessage:" + result.ErrorMessage + "]");
                    BeforeWindowDisplay?.Invoke();
                    if (_licenseServer == null && _settings.Mode == EnumLicenseMode.Network)
                        repeat = ShowConnectionError(result.ErrorMessage);
                    else
                        ShowErrorMessage(result.ErrorMessage);
                    AfterWindowDisplay?.Invoke();
                }
            } while (repeat);
            _log.Debug("LicenseManager.CheckLicense [Succes: " + !result.HasError + "]");
            return !result.HasError;
        }

        /// <summary>
        /// Asks the server without showing anything. LicenseData.State changes only to Valid, Trial or
        /// MaintenanceExpired.
        /// </summary>
        private CheckLicenseResult Check(string productCode)
        {
            var result = new CheckLicenseResult { LicenseState = LicenseData.State, HasError = true };
            if (_licenseServer == null)
            {
                var network = _settings.Mode == EnumLicenseMode.Network || _settings.Mode == EnumLicenseMode.Cloud;
                result.ErrorMessage = (network ? Resources.Message_ErrorLicenseServer : Resources.Message_ErrorLocalLicenseServer).Replace("{SERVER}", ServerText());
                return result;
            }

            var computerId = Ask(_licenseServer.MachineID);
            LicenseData.ComputerId = computerId.StartsWith("ERROR") ? "" : computerId;
            var answer = Ask(() => _licenseServer.GetLicense(Request(ClientName(), productCode, AppVersion(), BuildDateTicks())));
            if (!answer.StartsWith("ERROR"))
            {
                // ClientName;LicenseId[;MaintenanceDate ticks]
                var parts = Decrypt(answer);
                if (parts.Length > 2)
                    result.MaintenanceDate = new DateTime(Convert.ToInt64(parts[2]));
                result.HasError = false;
                result.LicenseState = LicenseData.State = EnumLicenseState.Valid;
                return result;
            }

            var errorCode = GetErrorCode(answer);
            var message = Resources.Message_ErrorInvalidLicense.Replace("{SERVER}", ServerText()).Replace("{ERROR}", answer);
            if (errorCode == EnumErrorCode.NoLicenseFileFound && _settings.TryToGetTrial)
            {
                var trialError = GetTrialLicense(productCode);
                if (trialError == null)
                {
                    result.HasError = false;
                    result.LicenseState = LicenseData.State = EnumLicenseState.Trial;
                    return result;
                }
                message += Resources.Message_ErrorTrial.Replace("{ERRORTRIAL}", trialError);
            }
            else if (errorCode == EnumErrorCode.MaintenanceExpired)
            {
                result.LicenseState = LicenseData.State = EnumLicenseState.MaintenanceExpired;
            }
            result.ErrorMessage = message.Replace("{n}", Environment.NewLine);
            return result;
        }

        /// <summary>
        /// Null when a trial of at most 30 days runs, else the reason it was refused.
        /// </summary>
        private string GetTrialLicense(string productCode)
        {
            var answer = Ask(() => _licenseServer.GetTrialLicense(Request(_settings.TrialCode, productCode, AppVersion(), BuildDateTicks(), ClientName())));
            if (answer.StartsWith("ERROR"))
                return answer;
            // StartDate ticks;TrialCode
            var parts = Decrypt(answer);
            var days = (DateTime.Now.Date - new DateTime(Convert.ToInt64(parts[0])).Date).TotalDays;
            if (days > 30)
                return "Trial expired (" + (int)days + ")";
            _settings.TrialCode = parts[1];
            return null;
        }

        /// <summary>
        /// A server call; a failure is turned into an answer "ERROR text" like a refusal.
        /// </summary>
        private string Ask(Func<string> call)
        {
            try
            {
                return call() ?? "";
            }
            catch (Exception ex)
            {
                _log.Error("LicenseManager: " + ex.GetCompleteMessage());
                return "ERROR " + ex.GetBaseException().Message;
            }
        }

        private static EnumErrorCode GetErrorCode(string answer)
        {
            var start = answer.IndexOf('[');
            var end = answer.IndexOf(']');
            int code;
            if (start >= 0 && start < end && int.TryParse(answer.Substring(start + 1, end - start - 1), out code) && Enum.IsDefined(typeof(EnumErrorCode), code))
                return (EnumErrorCode)code;
            return EnumErrorCode.UnexpectedError;
        }

        private string Request(params string[] parts)
        {
            return Encryption.ByteToHexStr(Encryption.Encrypt(string.Join(";", parts), COMMKEY, COMMIV));
        }

        private string[] Decrypt(string answer)
        {
            return Encryption.Decrypt(Encryption.HexStrToByte(answer), COMMKEY, COMMIV).Split(';');
        }

        private string ClientName()
        {
            return string.IsNullOrEmpty(_settings.ClientMachine) ? Environment.MachineName : _settings.ClientMachine;
        }

        private string AppVersion()
        {
            return Encryption.ByteToHexStr(_settings.LicKey);
        }

        /// <summary>
        /// The assemblies are built deterministic, so the PE header holds no link time; the file's write
        /// time is the build date.
        /// </summary>
        private string BuildDateTicks()
        {
            return File.GetLastWriteTime(_settings.BuildDateAssembly).Ticks.ToString();
        }

        private string ServerText()
        {
            switch (_settings.Mode)
            {
                case EnumLicenseMode.Network:
                    return _settings.ServerName + ":" + _settings.Port;
                case EnumLicenseMode.Cloud:
                    return _settings.WebServiceUrl;
                case EnumLicenseMode.Key:
                    return Resources.Title_Key;
                default:
                    return _settings.LicenseFile;
            }
        }

        /// <summary>
        /// In Local mode a license file picked in the dialog becomes Settings.LicenseFile.
        /// </summary>
        private void ShowErrorMessage(string message)
        {
            using (var form = new frmMessage())
            {
                form.Init(_settings.MessageBoxErrorTitle, message, _settings.ApplicationIcon, _settings.Mode, LicenseData.ComputerId, _settings.Version,
                    _settings.ApplicationName, _settings.MessageBoxErrorTitle, _settings.MessageBoxInfoTitle, _settings);
                form.ShowDialog();
                if (form.LicenseFileName != null)
                    _settings.LicenseFile = form.LicenseFileName;
            }
        }

        /// <summary>
        /// True when the user confirmed new connection settings; the server is then built anew from them.
        /// </summary>
        private bool ShowConnectionError(string message)
        {
            using (var form = new frmConnectionError())
            {
                form.Init(_settings.ApplicationIcon, _settings.MessageBoxErrorTitle, message, _settings.ServerName, _settings.Port, _settings.RemoteTimeOut);
                if (form.ShowDialog() != DialogResult.OK)
                    return false;
                _settings.ServerName = form.ServerName;
                _settings.Port = form.Port;
                _settings.RemoteTimeOut = form.TimeOut;
            }
            Init();
            return true;
        }
    }
}
