/*
 * Picks the server factory that matches the license mode in the shared Settings, building a fresh
 * one on every GetServerFactory call.
 */
using Norverio.Common.Cloud;
using Norverio.Common.Key;
using Norverio.Common.Local;
using Norverio.Common.Network;

namespace Norverio.Common
{
    internal class ServerFactoryManager
    {
        private readonly Settings _settings;
        private IServerFactory _serverFactory;

        internal ServerFactoryManager(Settings settings)
        {
            _settings = settings;
        }

        /// <summary>
        /// Mode is read at call time, so a changed mode takes effect on the next call; any previous
        /// factory is reset and dropped before its replacement is built.
        /// </summary>
        internal IServerFactory GetServerFactory()
        {
            if (_serverFactory != null)
            {
                _serverFactory.Reset();
                _serverFactory = null;
            }

            switch (_settings.Mode)
            {
                case EnumLicenseMode.Local:
                    _serverFactory = new LocalServerFactory(_settings);
                    break;
                case EnumLicenseMode.Network:
                    _serverFactory = new NetworkServerFactory(_settings);
                    break;
                case EnumLicenseMode.Cloud:
                    _serverFactory = new CloudServerFactory(_settings);
                    break;
                case EnumLicenseMode.Key:
                    _serverFactory = new KeyServerFactory(_settings);
                    break;
            }

            // For a Mode value outside the four cases, _serverFactory stays null and null is
            // returned.
            return _serverFactory;
        }

    }
}
