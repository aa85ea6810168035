// Stand-in for the licence server: the real one can't be had. It serves ILicenseServer over .NET Remoting
// at tcp://<this machine>:<port>/NorverioLicenseServer and the cloud web service (api/license/...) over HTTP
// at http://localhost:<web port>/, holds no licences and refuses every licence and trial request.
using System;
using System.Collections;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.NetworkInformation;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Channels.Tcp;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Norverio.LicenseService.Interfaces;

namespace LicenseServerStandIn
{
    public static class Program
    {
        /// <summary>LicenseServer.exe port [webport]: the web service listens on webport, else on port + 1.</summary>
        public static int Main(string[] args)
        {
            int port, webPort = 0;
            if (args.Length < 1 || !int.TryParse(args[0], out port) || (args.Length > 1 && !int.TryParse(args[1], out webPort)))
            {
                Console.Error.WriteLine("usage: LicenseServer port [webport]");
                return 2;
            }
            if (webPort == 0) webPort = port + 1;
            var stop = new ManualResetEvent(false);
            Console.CancelKeyPress += (s, e) => { e.Cancel = true; stop.Set(); };
            using (new LicenseServerHost(port, webPort))
            {
                Console.WriteLine("License server stand-in: tcp port " + port + ", web service http://localhost:" + webPort + "/ (Ctrl+C ends)");
                stop.WaitOne();
            }
            return 0;
        }
    }

    /// <summary>Starts both endpoints; Dispose stops them.</summary>
    public sealed class LicenseServerHost : IDisposable
    {
        private readonly RefusingLicenseServer _server = new RefusingLicenseServer();
        private readonly TcpServerChannel _channel;
        private readonly HttpListener _listener = new HttpListener();

        public LicenseServerHost(int port, int webPort)
        {
            _channel = new TcpServerChannel(new Hashtable { ["name"] = "LicenseServerStandIn" + port, ["port"] = port }, new BinaryServerFormatterSinkProvider());
            ChannelServices.RegisterChannel(_channel, false);
            RemotingServices.Marshal(_server, "NorverioLicenseServer");
            _listener.Prefixes.Add("http://localhost:" + webPort + "/");
            _listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        private void Serve()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext context;
                try { context = _listener.GetContext(); }
                catch (Exception) { return; }
                ThreadPool.QueueUserWorkItem(_ => Answer(context));
            }
        }

        /// <summary>Answers the three requests the cloud client posts, each with a refusal, in the JSON it reads.</summary>
        private static void Answer(HttpListenerContext context)
        {
            string body;
            using (var reader = new StreamReader(context.Request.InputStream, Encoding.UTF8)) body = reader.ReadToEnd();
            var request = body.TrimStart().StartsWith("{") ? JObject.Parse(body) : new JObject();
            object answer = null;
            switch (context.Request.Url.AbsolutePath.TrimEnd('/').ToLowerInvariant())
            {
                case "/api/license/checklicense":
                    // LicenseState 3: no licence for this customer and product.
                    answer = new { LicenseState = 3, LicenseId = Guid.Empty, Message = "Customer " + request["CustomerNumber"] + " holds no license for " + request["ProductCode"] + " on this server.", MaintenanceDate = (DateTime?)null };
                    break;
                case "/api/license/triallicense":
                    // TrialState 3: the product gets no trial.
                    answer = new { TrialState = 3, RemainingDays = 0, Message = "No trial licenses are issued for " + request["ProductCode"] + "." };
                    break;
                case "/api/license/returnlicense":
                    break;
                default:
                    context.Response.StatusCode = 404;
                    break;
            }
            var bytes = Encoding.UTF8.GetBytes(answer == null ? "" : JsonConvert.SerializeObject(answer));
            context.Response.ContentType = "application/json";
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }

        public void Dispose()
        {
            _listener.Close();
            RemotingServices.Disconnect(_server);
            _channel.StopListening(null);
            ChannelServices.UnregisterChannel(_channel);
        }
    }

    /// <summary>Holds no licences: every licence and trial request gets an error in the form "ERROR[code] text".</summary>
    internal class RefusingLicenseServer : MarshalByRefObject, ILicenseServer
    {
        // The codes of EnumErrorCode in Norverio.Common.
        private const int NoLicenseFileFound = 3;
        private const int InvalidRequest = 4;

        public string StatusInquiry() => "OK " + Environment.MachineName;

        public string GetLicense(string LicenseRequest) => "ERROR[" + NoLicenseFileFound + "] No license is available on license server " + Environment.MachineName + ".";

        public string GetTrialLicense(string LicenseRequest) => "ERROR[" + InvalidRequest + "] License server " + Environment.MachineName + " issues no trial licenses.";

        public void ReturnLicense(string LicenseRequest) { }

        /// <summary>This machine's id: machine name, processor count and network hardware addresses, hashed.</summary>
        public string MachineID()
        {
            var addresses = NetworkInterface.GetAllNetworkInterfaces().Where(n => n.NetworkInterfaceType != NetworkInterfaceType.Loopback)
                .Select(n => n.GetPhysicalAddress().ToString()).Distinct().OrderBy(a => a, StringComparer.Ordinal);
            var source = Environment.MachineName.ToUpperInvariant() + ";" + Environment.ProcessorCount + ";" + string.Join(";", addresses);
            using (var sha = new SHA256Managed())
            {
                var hex = BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(source))).Replace("-", "");
                return string.Join("-", Enumerable.Range(0, 8).Select(i => hex.Substring(i * 8, 8)));
            }
        }

        /// <summary>Lives as long as the host.</summary>
        public override object InitializeLifetimeService() => null;
    }
}
