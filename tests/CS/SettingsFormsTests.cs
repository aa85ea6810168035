/*
 * Checks that SettingsHandler keeps window bounds, splitter positions and common values in one
 * file and gives them back to a new handler that reads the same folder and file name. A small
 * XtraFormExt subclass runs the restore-on-load and save-on-move path end to end; the other tests
 * call the handler directly. They cover case-insensitive keys, defaults for missing keys,
 * off-screen positions and an unreadable file. xUnit creates one instance per test, so each test
 * gets its own folder, which Dispose deletes.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Xunit;

namespace Talratra.Tests
{
    public class SettingsFormsTests : IDisposable
    {
        /// <summary>
        /// The GUID in "N" form gives each test instance its own folder, so tests never read each
        /// other's settings.
        /// </summary>
        private readonly string folder = Path.Combine(Path.GetTempPath(), "SettingsFormsTests" + Guid.NewGuid().ToString("N"));

        public void Dispose()
        {
            // The check comes first because Directory.Delete throws when the folder does not
            // exist.
            if (Directory.Exists(folder))
                Directory.Delete(folder, true);
        }

        /// <summary>A form as the program writes them: it restores on Load and saves when moved or sized.</summary>
        private class SettingsForm : XtraFormExt
        {
            /// <summary>
            /// The handler and window name are set before Show, so the restore that runs on Load
            /// can find them.
            /// </summary>
            public SettingsForm(SettingsHandler handler)
            {
                InitializeComponent();
                _formSettingsHandler = handler;
                WINDOWNAME = "frmTest";
                ShowInTaskbar = false;
            }
        }

        private static Rectangle ShowAndClose(SettingsForm form, Rectangle? moveTo = null)
        {
            form.Show();
            // DoEvents processes the pending messages, so Load and the move and size handlers have
            // run before the bounds are read.
            Application.DoEvents();
            if (moveTo.HasValue)
            {
                form.DesktopBounds = moveTo.Value;
                Application.DoEvents();
            }
            // The bounds are read while the form is still open, before Close.
            var bounds = form.DesktopBounds;
            form.Close();
            return bounds;
        }

        [Fact]
        public void WindowBoundsSavedByAFormComeBackOnTheNextFormFromTheSameFile()
        {
            var wanted = new Rectangle(110, 120, 420, 310);
            ShowAndClose(new SettingsForm(new SettingsHandler(folder, "Forms.xml")), wanted);

            // A new handler on the same file shows the bounds come from disk, not from the first
            // handler's memory.
            var next = new SettingsForm(new SettingsHandler(folder, "Forms.xml"));
            Assert.Equal(wanted, ShowAndClose(next));
            Assert.Equal(FormWindowState.Normal, next.WindowState);
        }

        [Fact]
        public void AMinimizedWindowComesBackNormalAtItsLastBounds()
        {
            var handler = new SettingsHandler(folder, "Forms.xml");
            var form = new Form { DesktopBounds = new Rectangle(50, 60, 300, 200) };
            handler.SaveWindowSettings(form, "frmMain");
            form.DesktopBounds = new Rectangle(0, 0, 10, 10);
            form.WindowState = FormWindowState.Minimized;
            // This key differs from "frmMain" only in case. The restore below gets the first
            // save's bounds, not 0,0,10,10, in Normal state, so keys ignore case and a minimized
            // save keeps the last normal bounds.
            handler.SaveWindowSettings(form, "FRMMAIN");

            var restored = new Form();
            new SettingsHandler(folder, "Forms.xml").RestoreWindowSettings(restored, "frmMain");
            Assert.Equal(new Rectangle(50, 60, 300, 200), restored.DesktopBounds);
            Assert.Equal(FormWindowState.Normal, restored.WindowState);
        }

        [Fact]
        public void SplitterPositionsAndCommonValuesComeBackFromTheSameFile()
        {
            var handler = new SettingsHandler(folder, "Forms.xml");
            handler.SaveSplitterSettings("splitterControl", 180);
            handler.SaveCommonInt("LastTab", 3);
            handler.SaveCommonBool("ShowAll", true);
            handler.SaveCommonString("LastFolder", @"C:\Plans");

            var next = new SettingsHandler(folder, "Forms.xml");
            Assert.Equal(180, next.LoadSplitterSettings("SPLITTERCONTROL", 50));
            // An unknown key returns the default passed in.
            Assert.Equal(50, next.LoadSplitterSettings("other", 50));
            Assert.Equal(3, next.LoadCommonInt("lasttab", 0));
            Assert.True(next.LoadCommonBool("ShowAll", false));
            Assert.Equal(@"C:\Plans", next.LoadCommonString("LastFolder", ""));
            Assert.Equal("none", next.LoadCommonString("Missing", "none"));
        }

        [Fact]
        public void APositionOffEveryScreenIsNotRestoredButItsSizeIs()
        {
            var handler = new SettingsHandler(folder, "Forms.xml");
            // The position -9000,-9000 lies off every screen, as the last assertion confirms.
            handler.SaveWindowSettings(new Form { DesktopBounds = new Rectangle(-9000, -9000, 333, 222) }, "frmLost");

            var form = new Form { Location = new Point(5, 5) };
            new SettingsHandler(folder, "Forms.xml").RestoreWindowSettings(form, "frmLost");
            // Placement is left to the Windows default location, and only the saved size is
            // applied.
            Assert.Equal(FormStartPosition.WindowsDefaultLocation, form.StartPosition);
            Assert.Equal(new Size(333, 222), form.Size);
            Assert.NotEqual(new Point(-9000, -9000), form.Location);
            Assert.False(WindowHelper.IsVisibleOnAnyScreen(new Rectangle(-9000, -9000, 333, 222)));
        }

        [Fact]
        public void AnUnreadableSettingsFileStartsEmpty()
        {
            Directory.CreateDirectory(folder);
            File.WriteAllText(Path.Combine(folder, "Forms.xml"), "not xml");
            // Text that cannot be parsed as XML makes the handler start empty and return the
            // default 7 instead of throwing.
            Assert.Equal(7, new SettingsHandler(folder, "Forms.xml").LoadSplitterSettings("any", 7));
        }
    }
}
