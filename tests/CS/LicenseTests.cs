/*
 * Runs LicenseManager against a license server hosted in-process on free local ports and records
 * each modal dialog it opens. Each license test builds Settings through NewSettings, calls Init,
 * then calls CheckLicense inside a DialogAnswers scope, whose timer answers the dialogs one step
 * at a time. The recorded type names and label texts are checked, then LicenseData. Further tests
 * cover the mapping from mode to server factory and FileTools.FileHash.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Windows.Forms;
using LicenseServerStandIn;
using Norverio.Common;
using Xunit;

namespace Talratra.Tests
{
    /// <summary>
    /// The SolidWorks add-in's license check (Norverio.Common in C#) against the license server stand-in on
    /// this machine, which refuses every license and trial.
    /// </summary>
    public class LicenseTests
    {
        [Fact]
        public void NetworkCheckAtTheStandInShowsTheRefusalOfLicenseAndTrial()
        {
            // The host takes the network port first and the web port second; this test only uses
            // the first, so the second is just another free port.
            var port = FreePort();
            using (new LicenseServerHost(port, FreePort()))
            {
                var manager = new LicenseManager(NewSettings(EnumLicenseMode.Network, port, 0));
                manager.Init();
                // The single step closes the expected message; a second dialog would find no step
                // left and stay open, so the test depends on exactly one dialog appearing.
                using (var answers = new DialogAnswers(f => f.Close()))
                {
                    Assert.False(manager.CheckLicense("RTTPSWX"));
                    var text = Assert.Single(answers.Dialogs);
                    Assert.StartsWith("frmMessage", text);
                    Assert.Contains("localhost:" + port, text);
                    Assert.Contains("No license is available on license server", text);
                    Assert.Contains("issues no trial licenses", text);
                }
                Assert.Equal(EnumLicenseState.NoLicense, manager.LicenseData.State);
                // A computer id is filled in even though no license was granted.
                Assert.NotEqual("", manager.LicenseData.ComputerId);
            }
        }

        [Fact]
        public void CloudCheckAtTheStandInShowsTheRefusalOfLicenseAndTrial()
        {
            var webPort = FreePort();
            using (new LicenseServerHost(FreePort(), webPort))
            {
                // Cloud mode gets port 0 and reaches the server only through WebServiceUrl, which
                // carries webPort.
                var manager = new LicenseManager(NewSettings(EnumLicenseMode.Cloud, 0, webPort));
                manager.Init();
                using (var answers = new DialogAnswers(f => f.Close()))
                {
                    Assert.False(manager.CheckLicense("RTTPSWX"));
                    var text = Assert.Single(answers.Dialogs);
                    Assert.Contains("http://localhost:" + webPort + "/", text);
                    Assert.Contains("Customer 4711 holds no license for RTTPSWX", text);
                    Assert.Contains("Product doesn't support trials", text);
                }
                Assert.Equal(EnumLicenseState.NoLicense, manager.LicenseData.State);
            }
        }

        [Fact]
        public void TheConnectionDialogRetriesAtTheEditedPort()
        {
            var serverPort = FreePort();
            using (new LicenseServerHost(serverPort, FreePort()))
            {
                // The settings point at a different free port where nothing listens, so the first
                // attempt fails and frmConnectionError opens.
                var settings = NewSettings(EnumLicenseMode.Network, FreePort(), 0);
                var manager = new LicenseManager(settings);
                manager.Init();
                // The steps run one per new dialog, in order. The first writes the real server
                // port into numPort and clicks btnRetry; the second closes the refusal message
                // that the retry then brings up.
                using (var answers = new DialogAnswers(
                    f =>
                    {
                        ((NumericUpDown)f.Controls.Find("numPort", true)[0]).Value = serverPort;
                        ((Button)f.Controls.Find("btnRetry", true)[0]).PerformClick();
                    },
                    f => f.Close()))
                {
                    Assert.False(manager.CheckLicense("RTTPSWX"));
                    Assert.Equal(2, answers.Dialogs.Count);
                    Assert.StartsWith("frmConnectionError", answers.Dialogs[0]);
                    Assert.Contains("Cannot connect to the license server localhost:", answers.Dialogs[0]);
                    Assert.Contains("No license is available on license server", answers.Dialogs[1]);
                }
                // The port edited in the dialog is written back into the same Settings object the
                // manager holds.
                Assert.Equal(serverPort, settings.Port);
            }
        }

        [Fact]
        public void LocalModeWithoutTheLocalLicenseAssemblyIsRefused()
        {
            // Local mode cannot load its license data here; CheckLicense reports this in one
            // dialog and leaves the state NoLicense.
            var manager = new LicenseManager(NewSettings(EnumLicenseMode.Local, 0, 0));
            manager.Init();
            using (var answers = new DialogAnswers(f => f.Close()))
            {
                Assert.False(manager.CheckLicense("RTTPSWX"));
                Assert.Contains("The local license data could not be loaded.", Assert.Single(answers.Dialogs));
            }
            Assert.Equal(EnumLicenseState.NoLicense, manager.LicenseData.State);
        }

        [Fact]
        public void ServerFactoryManagerGivesTheFactoryOfEachMode()
        {
            var settings = NewSettings(EnumLicenseMode.Local, 0, 0);
            // One manager is reused while settings.Mode changes between calls, so GetServerFactory
            // must read the mode on each call, not at construction.
            var manager = new ServerFactoryManager(settings);
            var names = new List<string>();
            // Key is not in AvailableModes yet still gets its own factory, so the mapping does not
            // consult that list.
            foreach (var mode in new[] { EnumLicenseMode.Local, EnumLicenseMode.Network, EnumLicenseMode.Cloud, EnumLicenseMode.Key })
            {
                settings.Mode = mode;
                names.Add(manager.GetServerFactory().GetType().FullName);
            }
            Assert.Equal(new[] { "Norverio.Common.Local.LocalServerFactory", "Norverio.Common.Network.NetworkServerFactory",
                "Norverio.Common.Cloud.CloudServerFactory", "Norverio.Common.Key.KeyServerFactory" }, names);
        }

        [Fact]
        public void FileHashIsTheUpperCaseSha512OfTheFile()
        {
            var path = Path.GetTempFileName();
            // UTF8Encoding(false) writes no byte order mark, so the hash covers only the three
            // bytes of "abc".
            File.WriteAllText(path, "abc", new UTF8Encoding(false));
            Assert.Equal("DDAF35A193617ABACC417349AE20413112E6FA4E89A97EA20A9EEEE64B55D39A2192992A274FC1A836BA3C23A3FEEBBD454D4423643CE80E2A9AC94FA54CA49F", FileTools.FileHash(path));
            File.Delete(path);
        }

        /// <summary>
        /// Binding to port 0 lets the system pick an unused port; the listener is stopped again so
        /// the server can take the port, or so it stays empty on purpose.
        /// </summary>
        private static int FreePort()
        {
            var listener = new TcpListener(IPAddress.Any, 0);
            listener.Start();
            var port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        /// <summary>
        /// Builds localhost settings for one mode; port or webPort may be 0 where that mode ignores
        /// it. CustomerNumber 4711 and ProductCode RTTPSWX reappear in the cloud refusal text.
        /// </summary>
        private static Norverio.Common.Settings NewSettings(EnumLicenseMode mode, int port, int webPort)
        {
            var settings = new Norverio.Common.Settings
            {
                ApplicationName = "Talratra.Testplan", MessageBoxErrorTitle = "Error", MessageBoxInfoTitle = "Information",
                Mode = mode, ServerName = "localhost", Port = port, WebServiceUrl = "http://localhost:" + webPort + "/",
                CustomerNumber = "4711", Version = "1.0.0.0", LicKey = new byte[] { 1, 2, 3, 4 }, TrialCode = "T",
                LocalHash = "", LicenseFile = Path.Combine(Path.GetTempPath(), "none.lic"), TrialFile = Path.Combine(Path.GetTempPath(), "none-tr.lic"),
                ProductCode = "RTTPSWX", ClientMachine = Environment.MachineName, BuildDateAssembly = typeof(LicenseTests).Assembly.Location
            };
            // Key is left out of the available modes.
            settings.AvailableModes.AddRange(new[] { EnumLicenseMode.Local, EnumLicenseMode.Network, EnumLicenseMode.Cloud });
            return settings;
        }

        /// <summary>
        /// Answers the modal dialogs as they open, one step each, and keeps each dialog's type name and label texts.
        /// </summary>
        private sealed class DialogAnswers : IDisposable
        {
            /// <summary>
            /// Each entry is the form's type name, a colon, then all its label texts joined by
            /// spaces, so a test can check both which dialog opened and what it said.
            /// </summary>
            public readonly List<string> Dialogs = new List<string>();
            private readonly Queue<Action<Form>> _steps;
            /// <summary>
            /// A Windows Forms timer ticks on the UI thread's message loop, which keeps running
            /// while a modal dialog is open, so it can act on the dialog while CheckLicense waits.
            /// </summary>
            private readonly Timer _timer = new Timer { Interval = 100 };
            /// <summary>
            /// The form answered last: a form still open at the next 100 ms tick is neither
            /// recorded nor answered twice.
            /// </summary>
            private Form _last;

            public DialogAnswers(params Action<Form>[] steps)
            {
                _steps = new Queue<Action<Form>>(steps);
                _timer.Tick += Tick;
                _timer.Start();
            }

            private void Tick(object sender, EventArgs e)
            {
                // Takes the last visible entry of OpenForms as the newest dialog.
                var form = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible);
                // Ticks do nothing when no form is visible, when the top form was already handled
                // or when no steps are left.
                if (form == null || form == _last || _steps.Count == 0)
                    return;
                _last = form;
                Dialogs.Add(form.GetType().Name + ": " + string.Join(" ", Labels(form).Select(l => l.Text)));
                // The form is recorded before the step runs, because a step may close it.
                _steps.Dequeue()(form);
            }

            private static IEnumerable<Label> Labels(Control parent)
            {
                // Recurses into every child control, so labels nested in panels at any depth are
                // collected, direct children first.
                return parent.Controls.OfType<Label>().Concat(parent.Controls.Cast<Control>().SelectMany(Labels));
            }

            public void Dispose()
            {
                // Disposing stops the timer, so no dialog is answered once the scope ends.
                _timer.Dispose();
            }
        }
    }
}
