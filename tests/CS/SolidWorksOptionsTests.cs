/*
 * Tests the add-in's Options and Info commands by connecting it to a managed SldWorks, running a
 * command through its command manager and answering each modal dialog in turn with the nested
 * Answers class. Answers polls the open forms on a timer and runs one queued step each time a new
 * form comes on top, recording the form's type name. Each test instance points XDG_CONFIG_HOME at
 * its own temporary folder in the constructor and restores it in Dispose, so settings the dialogs
 * save land there. Start must run before a command, since it creates the add-in that Settings and
 * Dispose use. After the dialogs close, a new MainSettingsHandler rereads the saved settings as
 * the next start would.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Resources;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;
using Norverio.Common;
using SolidWorks.Interop.sldworks;
using Talratra.Security;
using Talratra.Testplan.SolidWorks;
using Talratra.Testplan.SolidWorks.Settings;
using Xunit;

namespace Talratra.Tests
{
    /// <summary>
    /// Options and Info of the SolidWorks add-in, run from its start in the SolidWorks stand-in, with its settings
    /// in a temporary folder (the per-user folder of the settings under Mono follows XDG_CONFIG_HOME).
    /// </summary>
    public class SolidWorksOptionsTests : IDisposable
    {
        /// <summary>
        /// The GUID keeps each test instance's folder apart; Dispose deletes it recursively.
        /// </summary>
        private readonly string _home = Path.Combine(Path.GetTempPath(), "sw-options-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// Kept for Dispose; if it was unset this is null, and setting null removes the variable
        /// again.
        /// </summary>
        private readonly string _previousHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME");
        /// <summary>
        /// Created in Start rather than here, so each test connects a fresh add-in to its own
        /// application.
        /// </summary>
        private SwAddin _addin;

        public SolidWorksOptionsTests()
        {
            // Set before any add-in is created, since the settings path is taken from it.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _home);
            // The add-in reads files of its installation folder; the test runs a shadow copy of it, so they are put beside it.
            var installation = Path.GetDirectoryName(typeof(SwAddin).Assembly.Location);
            // Only missing files are copied, so later runs against the same installation folder
            // skip the copy.
            foreach (var name in new[] { "Norverio.Common.dll", "DefaultCommonApplication.settings" })
                if (!File.Exists(Path.Combine(installation, name)))
                    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(installation, name));
        }

        public void Dispose()
        {
            // Disconnecting releases the application as a COM object, which the managed stand-in is not.
            Record.Exception(() => _addin.DisconnectFromSW());
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _previousHome);
            // Recursive, so the settings files and folders written under it by the tests go as
            // well.
            Directory.Delete(_home, true);
        }

        /// <summary>Connects the add-in as the host does; it runs unlicensed after saying so.</summary>
        private ICommandManager Start(SldWorks application)
        {
            _addin = new SwAddin();
            // The single Close step answers the one form expected while connecting; disposing the
            // answers throws if that step failed or timed out.
            using (var answers = new Answers(Close))
                Assert.True(_addin.ConnectToSW(application, 1));
            // Returned so the test can call a command method by name.
            return application.GetCommandManager(1);
        }

        /// <summary>
        /// The AddInApplication property is non-public, so it is read by reflection; this is the
        /// live settings object the open dialogs edit.
        /// </summary>
        private MainSettingsHandler Settings =>
            ((AddInApplication)typeof(SwAddin).GetProperty("AddInApplication", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).GetValue(_addin)).SettingsHandler;

        [Fact]
        public void OptionsAskTheirPasswordAndEachPageSavesOnOkForTheNextStart()
        {
            var manager = Start(new SldWorks());
            // The folder editor of the common page takes existing folders.
            var folder = Directory.CreateDirectory(Path.Combine(_home, "common")).FullName;
            // Set inside steps and asserted only after the dialogs have closed.
            bool lockedAtFirst = false, lockedAfterWrongPassword = false;
            // Holds the grid row edited twice, so its value mappings can be compared before and
            // after the cancelled edit.
            Talratra.Testplan.Common.Export.Settings.JALNENOR.MappingDefinition mapping = null;
            List<Talratra.Testplan.Common.Export.Settings.JALNENOR.ValueMappingDefinition> valueMappings = null;
            // Steps are consumed strictly in order, one per form that comes on top; the sequence
            // of forms they meet is asserted below.
            using (var answers = new Answers(
                options => { lockedAtFirst = !Find<Control>(Page(options, "uctOptionsLicense"), "rdbNetworkLicensing").Enabled; Click(options, "btnUnlock"); },
                // The placeholder hash of the default settings validates no password.
                unlock => Unlock(unlock, "secret"),
                error => { Settings.OptionsPassword = (string)PasswordHash.CreateHash("secret"); Close(error); },
                unlock => Unlock(unlock, "wrong"),
                error =>
                {
                    // The step receives the message box, so the still-open options form is found
                    // through Application.OpenForms.
                    lockedAfterWrongPassword = !Find<Control>(Page(Application.OpenForms.OfType<Talratra.Testplan.Common.Options.UI.frmOptions>().Single(), "uctOptionsLicense"), "rdbNetworkLicensing").Enabled;
                    Close(error);
                },
                unlock => Unlock(unlock, "secret"),
                options =>
                {
                    // Page selects the page in the navigation list before its controls can be
                    // found.
                    var common = Page(options, "uctOptionsCommon");
                    Find<CheckEdit>(common, "chkUpdateDataOnRefresh").Checked = true;
                    Find<Talratra.Testplan.SolidWorks.UI.ControlPathInput>(common, "piSettingsPath").Path = folder;
                    var license = Page(options, "uctOptionsLicense");
                    Find<CheckEdit>(license, "rdbNetworkLicensing").Checked = true;
                    Find<Control>(license, "txtServerName").Text = "localhost";
                    Find<SpinEdit>(license, "numPort").Value = 8090;
                    Find<SpinEdit>(license, "numTimeOut").Value = 20;
                    // Deferred, so the tolerance class dialog it opens is answered by the next
                    // step.
                    Click(Page(options, "uctOptionsCommonTolerances"), "btnNewClass");
                },
                form => Enter(form, "txtName", "Class T"),
                options => Click(Page(options, "uctOptionsExportMapping"), "btnNewColumn"),
                form => Enter(form, "txtColumnName", "Column T"),
                options =>
                {
                    var page = Page(options, "uctOptionsJALNENORMapping");
                    ((GridView)Find<GridControl>(page, "gridControlMapping").MainView).FocusedRowHandle = 0;
                    Click(page, "btnEditMapping");
                },
                form => { Find<Button>(form, "btnAdd").PerformClick(); Click(form, "btnOK"); },
                // A value with predefined values mapped to a field with predefined values, then that field
                // deleted and Cancel pressed: the field's value mappings stay.
                options =>
                {
                    var page = Page(options, "uctOptionsJALNENORMapping");
                    var view = (GridView)Find<GridControl>(page, "gridControlMapping").MainView;
                    // The first row whose value has predefined values; First throws if there is
                    // none, which Answers turns into a test failure.
                    view.FocusedRowHandle = Enumerable.Range(0, view.RowCount).First(r => ((Talratra.Testplan.Common.Export.Settings.JALNENOR.MappingDefinition)view.GetRow(r)).Value.HasPredefinedValues);
                    mapping = (Talratra.Testplan.Common.Export.Settings.JALNENOR.MappingDefinition)view.GetRow(view.FocusedRowHandle);
                    Click(page, "btnEditMapping");
                },
                form =>
                {
                    var fields = Find<ComboBoxEdit>(form, "cmbJALNENORValue");
                    fields.SelectedItem = fields.Properties.Items.Cast<Talratra.Testplan.Common.JALNENOR.ValueInfo>().First(v => v.HasPredefindedValues);
                    Find<Button>(form, "btnAdd").PerformClick();
                    Click(form, "btnOK");
                },
                options => { valueMappings = mapping.ValueMappings.ToList(); Assert.NotEmpty(valueMappings); Click(Page(options, "uctOptionsJALNENORMapping"), "btnEditMapping"); },
                form => { var list = Find<ListBoxControl>(form, "lbJALNENORValues"); list.SelectedIndex = list.ItemCount - 1; Find<Button>(form, "btnDelete").PerformClick(); Click(form, "btnCancel"); },
                options => { Assert.Equal(valueMappings, mapping.ValueMappings); Click(Page(options, "uctOptionsProperties"), "btnNewCommon"); },
                form => Enter(form, "txtDisplayName", "Property T"),
                options => Click(Page(options, "uctOptionsTestplanTypes"), "btnAddTestplanType"),
                form => { Find<ComboBox>(form, "cmbLayer").SelectedIndex = 0; Enter(form, "txtDisplayName", "Type T"); },
                options => Click(Page(options, "uctOptionsProjectParameterDefinitions"), "btnNew"),
                form => Enter(form, "txtDisplayName", "Parameter T"),
                options => Click(Page(options, "uctOptionsCalculations"), "btnNewCalculation"),
                form => { Find<Control>(form, "txtFormula").Text = "1 + 1"; Enter(form, "txtName", "Calculation T"); },
                options => Click(Page(options, "uctOptionsTables"), "btnNewTable"),
                form => Enter(form, "txtName", "Table T"),
                options => Click(options, "btnClose"),
                // The licence page's change takes effect after a restart, which the command says.
                Close))
            {
                // Blocks until the options dialog is closed, while the timer answers each nested
                // dialog.
                manager.Call("CommandOptionsExecute");
                // Each failed unlock shows a MessageBoxForm and then frmUnlock again; the final
                // MessageBoxForm follows the licence change.
                Assert.Equal(new[] { "frmOptions", "frmUnlock", "MessageBoxForm", "frmUnlock", "MessageBoxForm", "frmUnlock", "frmOptions",
                    "frmEditToleranceClass", "frmOptions", "frmColumn", "frmOptions", "frmJALNENORMapping", "frmOptions", "frmJALNENORMapping", "frmOptions",
                    "frmJALNENORMapping", "frmOptions", "frmProperty",
                    "frmOptions", "frmTestplanType", "frmOptions", "frmProjectParameterDefinition", "frmOptions", "frmCalculation",
                    "frmOptions", "frmTable", "frmOptions", "MessageBoxForm" }, answers.Forms);
            }
            // The licence page stays disabled both before unlocking and after the wrong password.
            Assert.Equal((true, true), (lockedAtFirst, lockedAfterWrongPassword));

            // The next start reads every page's settings from the new common settings folder.
            var settings = new MainSettingsHandler();
            // A separate handler reads from disk, proving the values were saved rather than only
            // held in memory.
            Assert.Equal(folder, settings.CommonSettingPath);
            Assert.True(settings.RefreshStampData);
            var license = settings.NativeLicenseSettings;
            Assert.Equal((EnumLicenseMode.Network, "localhost", 8090, 20), (license.Mode, license.ServerName, license.Port, license.RemoteTimeOut));
            Assert.Contains(settings.CommonToleranceSettings.CommonToleranceClasses, c => c.Name == "Class T");
            Assert.Contains(settings.ExportSettingsHandler.Columns, c => c.Name == "Column T");
            // The mapping given a value by btnAdd and OK kept it.
            Assert.Contains(settings.JALNENORSettingsHandler.Mappings, m => m.JALNENORValues.Any());
            Assert.Contains(settings.PropertySettingsHandler.CommonPropertyDefinitions, p => p.DisplayName == "Property T");
            // The layer comes from index 0 of the layer combo box, not from typed text.
            Assert.Contains(settings.TestplanTypeSettings.TestplanTypes, t => t.DisplayName == "Type T" && t.Layer == "TALRATRA.Testplan.SolidWorks");
            Assert.Contains(settings.ProjectParameterSettingsHandler.ParameterDefinitions, p => p.DisplayName == "Parameter T");
            Assert.Contains(settings.CalculationSettingsHandler.Calculations, c => c.Name == "Calculation T" && c.Formula == "1 + 1");
            Assert.Contains(settings.TableSettingsHandler.TableDefinitionList, t => t.DisplayName == "Table T");
        }

        [Fact]
        public void InfoShowsTheUnlicensedStateAndActivateKeepsTheLicenceFileForTheNextStart()
        {
            var manager = Start(new SldWorks());
            var licenseFile = Path.Combine(_home, "customer.lic");
            // The file only has to exist for the file dialog to accept it; its content is not
            // inspected here.
            File.WriteAllText(licenseFile, "licence");
            string state = null;
            // Steps: read the state and activate, fill the file dialog, close the message box that
            // follows, then confirm Info.
            using (var answers = new Answers(
                info => { state = Find<Control>(info, "txtLicenseState").Text; Click(info, "btnActivate"); },
                // The file dialog of Windows Forms under Mono: its file name box and Open button.
                open =>
                {
                    open.Controls.OfType<ComboBox>().First(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = licenseFile;
                    var button = open.Controls.OfType<Button>().Single(b => b.Text == "Open");
                    // Deferred like Click, so the step returns before the dialog closes.
                    open.BeginInvoke((Action)button.PerformClick);
                },
                Close,
                info => Click(info, "btnOK")))
            {
                manager.Call("CommandInfoExecute");
                // DialogForm is the type the Mono file dialog reports.
                Assert.Equal(new[] { "frmInfo", "DialogForm", "MessageBoxForm", "frmInfo" }, answers.Forms);
            }
            var texts = new ResourceManager("Talratra.Testplan.SolidWorks.Properties.Resources", typeof(SwAddin).Assembly);
            // The expected text is the add-in's own resource for the unlicensed state, read from
            // its assembly.
            Assert.Equal(texts.GetString("FormInfo_NoLicense"), state);
            // A new handler confirms the chosen path was saved for the next start.
            Assert.Equal(licenseFile, new MainSettingsHandler().NativeLicenseSettings.LicenseFile);
        }

        /// <summary>
        /// Searches all descendants; Single throws if the name matches no control or more than one.
        /// </summary>
        private static T Find<T>(Control parent, string name) where T : Control => (T)parent.Controls.Find(name, true).Single();

        /// <summary>Clicks once the current handler has returned, so that a dialog the click opens gets its own answer.</summary>
        private static void Click(Control parent, string name)
        {
            var button = Find<Button>(parent, name);
            // BeginInvoke queues the click on the message loop, so the current step returns first
            // and the dialog the click opens is seen by a later tick as a new form.
            parent.BeginInvoke((Action)button.PerformClick);
        }

        private static void Close(Form form) => form.Close();

        private static void Enter(Form form, string name, string text)
        {
            Find<Control>(form, name).Text = text;
            // Confirming through Click lets a dialog opened in response get its own step.
            Click(form, "btnOK");
        }

        private static void Unlock(Form form, string password) => Enter(form, "txtPassword", password);

        /// <summary>Shows an options page (pages are in the dialog only while shown).</summary>
        private static Control Page(Form options, string type)
        {
            var navigation = Find<ListBox>(options, "tvNavigation");
            // Pages are navigation items themselves, matched by type name; selecting one puts it
            // in the dialog.
            navigation.SelectedItem = navigation.Items.Cast<object>().Single(p => p.GetType().Name == type);
            return (Control)navigation.SelectedItem;
        }

        /// <summary>
        /// Answers the modal dialogs: one step each time another form comes on top; keeps their type names.
        /// A step that fails, or no new form within ten seconds, closes every form and fails the test.
        /// </summary>
        private sealed class Answers : IDisposable
        {
            /// <summary>
            /// One entry per executed step, in order, checked by the tests and quoted in the error
            /// from Dispose.
            /// </summary>
            public readonly List<string> Forms = new List<string>();
            private readonly Queue<Action<Form>> _steps;
            private readonly Timer _timer = new Timer { Interval = 100 };
            /// <summary>
            /// The form answered last; while it stays on top no further step runs, so a form is not
            /// answered twice.
            /// </summary>
            private Form _last;
            /// <summary>
            /// Ticks spent with an already answered form on top; above 100 ticks of 100 ms, about
            /// ten seconds, it times out.
            /// </summary>
            private int _idle;
            /// <summary>
            /// Only the first failure is kept.
            /// </summary>
            private Exception _error;

            public Answers(params Action<Form>[] steps)
            {
                _steps = new Queue<Action<Form>>(steps);
                _timer.Tick += Tick;
                // Started at once, so it ticks as soon as the caller's command runs its message
                // loop.
                _timer.Start();
            }

            private void Tick(object sender, EventArgs e)
            {
                // The last visible entry of OpenForms is taken as the form on top.
                var form = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible);
                try
                {
                    // No step runs when no form is visible, the same form is still on top, or the
                    // steps are used up.
                    if (form == null || form == _last || _steps.Count == 0)
                    {
                        // Idle ticks count only while a form is visible, so with no form open
                        // there is no timeout.
                        if (form != null && ++_idle > 100) throw new TimeoutException(form.GetType().Name + " left open");
                        return;
                    }
                    // A new form resets the idle count before its step runs.
                    _idle = 0;
                    _last = form;
                    Forms.Add(form.GetType().Name);
                    _steps.Dequeue()(form);
                }
                catch (Exception ex)
                {
                    // ?? keeps the first failure; exceptions from the closing that follows cannot
                    // replace it.
                    _error = _error ?? ex;
                    // With no steps left, later ticks only count idle time.
                    _steps.Clear();
                    // ToList copies the collection first, since closing forms changes OpenForms
                    // during enumeration.
                    Application.OpenForms.Cast<Form>().ToList().ForEach(f => f.Close());
                }
            }

            public void Dispose()
            {
                // Stopped before throwing, so no tick runs while the error propagates.
                _timer.Dispose();
                // Wraps the first failure with the forms met so far, so the report shows how far
                // the dialog sequence got.
                if (_error != null) throw new Exception("answering " + string.Join(", ", Forms), _error);
            }
        }
    }
}
