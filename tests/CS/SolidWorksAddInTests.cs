/*
 * Loads SwAddin into an in-process SldWorks object the way the host does, connects it and checks
 * what it registered. It then opens a drawing and disconnects. While ConnectToSW runs, a Windows
 * Forms timer records and closes each visible form. Afterwards the command manager's groups, item
 * and flyout ids, callbacks and drawing tab are checked against SwAddin's own methods, and so are
 * the handler counts on the application and the drawing.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;
using Talratra.Testplan.SolidWorks;
using Xunit;

namespace Talratra.Tests
{
    /// <summary>
    /// The SolidWorks add-in (008) loaded the way the host loads it, into the SolidWorks stand-in.
    /// </summary>
    public class SolidWorksAddInTests
    {
        [Fact]
        public void AddInConnectsRegistersItsCommandsAndDetaches()
        {
            // The add-in reads files of its installation folder; the test runs a shadow copy of it, so they are put beside it.
            var installation = Path.GetDirectoryName(typeof(SwAddin).Assembly.Location);
            // The files are copied only if they are absent, so later runs keep the first copy.
            foreach (var name in new[] { "Norverio.Common.dll", "DefaultCommonApplication.settings" })
                if (!File.Exists(Path.Combine(installation, name)))
                    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(installation, name));
            var application = new SldWorks();
            var addin = new SwAddin();
            var dialogs = new List<string>();
            bool connected;
            // The rebuilt Norverio.Common.dll fails the add-in's hash check: it says so and runs unlicensed.
            using (var timer = new Timer { Interval = 100 })
            {
                // Each tick records the caption of every visible form and then closes it, so any
                // dialog raised during connect is answered.
                timer.Tick += (s, e) =>
                {
                    foreach (var form in Application.OpenForms.Cast<Form>().Where(f => f.Visible).ToList())
                    {
                        dialogs.Add(form.Text);
                        form.Close();
                    }
                };
                timer.Start();
                // The second argument is the add-in cookie; GetCommandManager(1) below reads the
                // manager back for that same cookie.
                connected = addin.ConnectToSW(application, 1);
            }

            Assert.True(connected);
            // Exactly one form appeared during connect, captioned "Error".
            Assert.Equal(new[] { "Error" }, dialogs);
            var manager = application.GetCommandManager(1);
            Assert.Equal(new[] { 77100, 77101, 77102, 77103, 77104 }, manager.Groups.Select(g => g.UserId).OrderBy(i => i));
            var items = manager.Groups.SelectMany(g => g.Items).ToList();
            // The item and flyout user ids together are 66100 through 66119 without 66104, each
            // exactly once: 20 values minus one gives 19. The ordered comparison also fails on
            // duplicates.
            Assert.Equal(Enumerable.Range(66100, 20).Where(i => i != 66104), items.Select(i => i.UserId).Concat(manager.Flyouts.Select(f => f.UserId)).OrderBy(i => i));
            var callbacks = items.SelectMany(i => new[] { i.Callback, i.EnableCallback }).Concat(manager.Flyouts.SelectMany(f => new[] { f.Callback, f.UpdateCallback }));
            // Each item, enable, flyout and update callback name must be a public method of
            // SwAddin.
            Assert.All(callbacks, name => Assert.NotNull(typeof(SwAddin).GetMethod(name)));
            var tab = manager.GetCommandTab((int)swDocumentTypes_e.swDocDRAWING, "Talratra.Testplan");
            // The drawing tab holds exactly the registered command ids across all its boxes.
            Assert.Equal(items.Select(i => i.CommandId).Concat(manager.Flyouts.Select(f => f.CmdID)).OrderBy(i => i), tab.Boxes.SelectMany(b => b.CommandIds).OrderBy(i => i));
            // The named enable callbacks are called: automatic creation reports 0 and options
            // reports 1.
            Assert.Equal(0, manager.Call("CommandCreateAutomaticEnabled"));
            Assert.Equal(1, manager.Call("CommandOptionsEnabled"));

            var file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".swdrw");
            File.WriteAllText(file, "<Drawing><Sheet name=\"Sheet1\" /></Drawing>");
            var drawing = (DrawingDoc)application.OpenDoc(file);
            // Opening the drawing attaches the add-in's event handlers to it.
            Assert.True(drawing.AttachedHandlerCount > 0);

            // DisconnectFromSW releases the application as a COM object, which the managed stand-in is not.
            Assert.IsType<ArgumentException>(Record.Exception(() => addin.DisconnectFromSW()));
            // Even though DisconnectFromSW throws, the groups are removed and the handlers are
            // detached from both the application and the drawing, so that cleanup runs before the
            // release.
            Assert.Empty(manager.Groups);
            Assert.Equal(0, application.AttachedHandlerCount);
            Assert.Equal(0, drawing.AttachedHandlerCount);
            File.Delete(file);
        }
    }
}
