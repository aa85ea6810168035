/*
 * Loads the local license server from Norverio.Local.dll beside the executing assembly, but only
 * when that file exists and its hash equals LocalHash; otherwise it logs and returns null.
 * Norverio.Local.LicenseServer is created through Activator, with the license and trial file paths
 * as constructor arguments. The instance is cached until Reset. KeyServerFactory also builds one
 * for trial requests.
 */
using Norverio.LicenseService.Interfaces;
using System;
using System.IO;
using System.Reflection;
using System.Runtime.Remoting;
using System.Runtime.Versioning;

namespace Norverio.Common.Local
{
    internal class LocalServerFactory : IServerFactory
    {
        private Settings _settings;
        private ILicenseServer _licenseServer;
        private Logger _log = Logger.GetLogger();

        internal LocalServerFactory(Settings settings)
        {
            _settings = settings;
        }

        public ILicenseServer GetLicenseServer()
        {
            _log.Debug("LocalServerFactory.GetLicenseServer [START]");
            if (_licenseServer != null)
            {
                _log.Debug("LocalServerFactory.GetLicenseServer: Already initalizied.");
                _log.Debug("LocalServerFactory.GetLicenseServer [END]");
                return _licenseServer;
            }
            string path = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            path = Path.Combine(path, "Norverio.Local.dll");
            if (!File.Exists(path))
            {
                _log.Error("LocalServerFactory.GetLicenseServer: Norverio.Local.dll is missing. '" + path + "'");
                return null;
            }
            var hash = FileTools.FileHash(path);
            if (!string.Equals(hash, _settings.LocalHash))
            {
                _log.Error("LocalServerFactory.GetLicenseServer: Norverio.Local.dll hash is invalid. [Settings.Hash:" + _settings.LocalHash + "][File.Hash:" + hash  + "]");
                return null;
            }
            _log.Debug("LocalServerFactory.GetLicenseServer: Norverio.Local.dll file hash '" + hash + "'.");
            try
            {
                // The type name is matched ignoring case. If creation throws, the outer catch logs
                // it and null is returned, so the next call tries again.
                var handle = Activator.CreateInstanceFrom(path, "Norverio.Local.LicenseServer", true, BindingFlags.Default, null, new object[] { _settings.LicenseFile, _settings.TrialFile }, System.Globalization.CultureInfo.CurrentCulture, null);
                // The as cast yields null when the created object is not an ILicenseServer; null
                // is then returned and the next call reloads.
                _licenseServer = handle.Unwrap() as ILicenseServer;
                // A missing trial file is created empty. If creating it fails, the failure is
                // logged, but the loaded server is still returned.
                if (!File.Exists(_settings.TrialFile))
                {
                    try
                    {
                        using (File.CreateText(_settings.TrialFile)) { }
                    }
                    catch (Exception ex)
                    {
                        _log.Error("LocalServerFactory.GetLicenseServer: " + ex.ToString());
                    }
                }
            }
            catch (Exception ex)
            {
                _log.Error("LocalServerFactory.GetLicenseServer: " + ex.ToString());
            }

            _log.Debug("LocalServerFactory.GetLicenseServer [END]");
            return _licenseServer;
        }

        public void Reset()
        {
            _log.Debug("LocalServerFactory.Reset [START]");
            _licenseServer = null;

            _log.Debug("LocalServerFactory.Reset [END]");
        }
    }

}
