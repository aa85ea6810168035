using System;
using System.Collections;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Channels.Tcp;
using System.Threading.Tasks;
using Norverio.LicenseService.Interfaces;

namespace Norverio.Common.Network
{
    /// <summary>
    /// The license server on the network, reached over .NET Remoting at
    /// tcp://{ServerName}:{Port}/NorverioLicenseServer, the endpoint of the VB LicenseHandler.
    /// </summary>
    internal class NetworkServerFactory : IServerFactory
    {
        private const string ChannelName = "NorverioLicenseServerChannel";
        private readonly Settings _settings;
        private readonly Logger _log = Logger.GetLogger();
        private ILicenseServer _licenseServer;
        private TcpClientChannel _channel;

        internal NetworkServerFactory(Settings settings)
        {
            _settings = settings;
        }

        /// <summary>
        /// Null when the server does not answer StatusInquiry within RemoteTimeOut seconds.
        /// </summary>
        public ILicenseServer GetLicenseServer()
        {
            if (_licenseServer != null)
                return _licenseServer;
            try
            {
                _channel = ChannelServices.GetChannel(ChannelName) as TcpClientChannel;
                if (_channel == null)
                {
                    _channel = new TcpClientChannel(new Hashtable { ["port"] = 0, ["name"] = ChannelName }, new BinaryClientFormatterSinkProvider());
                    ChannelServices.RegisterChannel(_channel, false);
                }
                var server = (ILicenseServer)Activator.GetObject(typeof(ILicenseServer), "tcp://" + _settings.ServerName + ":" + _settings.Port + "/NorverioLicenseServer");
                // A socket to an unknown host waits far longer than the timeout, so the inquiry runs
                // on its own task.
                if (Task.Run(() => server.StatusInquiry()).Wait(_settings.RemoteTimeOut * 1000))
                    _licenseServer = server;
                else
                    _log.Debug("NetworkServerFactory.GetLicenseServer.TimeOut [" + _settings.RemoteTimeOut + "]");
            }
            catch (Exception ex)
            {
                _log.Error("NetworkServerFactory.GetLicenseServer: " + ex);
            }
            return _licenseServer;
        }

        public void Reset()
        {
            _licenseServer = null;
            if (_channel != null)
            {
                ChannelServices.UnregisterChannel(_channel);
                _channel = null;
            }
        }
    }
}
