/*
 * Builds the key-based license server only when the key database file exists and its file hash
 * equals the configured hash; otherwise it returns null and caches nothing. The decompressed file
 * is read as one hash per line. When trials are wanted, a local server must also load, or no key
 * server is built, and the next call re-reads the file.
 */
using Norverio.LicenseService.Interfaces;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Norverio.Common.Key
{
    public class KeyServerFactory : IServerFactory
    {
        private Settings _settings;
        private List<string> _hashes;
		private ILicenseServer _keyLicenseServer = null;
		private ILicenseServer _localLicenseServer = null;
		private Logger _log = Logger.GetLogger();

		public KeyServerFactory(Settings settings)
        {
            _settings = settings;
        }


		public ILicenseServer GetLicenseServer()
		{
			if (_keyLicenseServer != null)
				return _keyLicenseServer;

			if (!File.Exists(_settings.KeyDatabaseFileName))
				return null;
			var hash = FileTools.FileHash(_settings.KeyDatabaseFileName);

			if (!String.Equals(hash, _settings.KeyDatabaseFileHash))
			{
				_log.Error("KeyServerFactory.GetLicenseServer: KeyDatabaseFile hash is invalid. [Settings.Hash:" + _settings.KeyDatabaseFileHash + "][File.Hash:" + hash + "]");
				return null;
			}
			_log.Debug("KeyServerFactory.GetLicenseServer: KeyDatabaseFile file hash '" + hash + "'.");
			var content = FileTools.Decompress(File.ReadAllBytes(_settings.KeyDatabaseFileName));
			_hashes = new List<string>();
			// Splitting on each newline character leaves empty entries between CR and LF, which
			// the filter drops. Trimming happens after filtering, so a whitespace-only line
			// becomes an empty entry.
			_hashes.AddRange((from e in content.Split(Environment.NewLine.ToCharArray()) where !string.IsNullOrEmpty(e) select e.Trim()));

			if (_settings.TryToGetTrial)
			{
				_localLicenseServer = new Local.LocalServerFactory(_settings).GetLicenseServer();
				if (_localLicenseServer == null)
					return null;
			}
			_keyLicenseServer = new LicenseServer(_settings, _hashes, _localLicenseServer);
			return _keyLicenseServer;
		}

		public void Reset()
		{
			_localLicenseServer = null;
			_keyLicenseServer = null;
		}

    }
}
