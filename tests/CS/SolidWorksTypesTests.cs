/*
 * Starts the add-in as the host would, with its settings under a temporary XDG_CONFIG_HOME folder
 * and a plate drawing with two dimensions open. The tests then drive its command callbacks through
 * the command manager. SolidWorksSession is the shared harness. Call runs a callback by name
 * inside Answer, which hands each modal dialog in turn to the next answer from a timer tick. Reach
 * checks that a control would really receive a click at its centre. AddType and AddParameter
 * change the settings handlers and save them, so the add-in reads them back. The tests cover type
 * selection, layer visibility, the options types page, copying steps to another type, project
 * parameters, the steps grid and the table.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using SolidWorks.Interop.sldworks;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Testplan.SolidWorks;
using Talratra.Testplan.SolidWorks.Data;
using Xunit;
using FilePropertyInfo = Talratra.Testplan.SolidWorks.FileProperties.Settings.FilePropertyInfo;
using PropertySourceType = Talratra.Testplan.SolidWorks.FileProperties.Settings.EnumPropertySourceType;

namespace Talratra.Tests
{
    /// <summary>
    /// The SolidWorks add-in started in the SolidWorks stand-in as the host starts it, with settings in a folder of
    /// its own (XDG_CONFIG_HOME) and a drawing of the test's open. Dialogs are answered in order by a timer.
    /// </summary>
    internal sealed class SolidWorksSession : IDisposable
    {
        private const string Plate = @"<Drawing nextId=""10"" lengthUnit=""swMM"" angularUnit=""swDEGREES"">
  <Summary Title=""Plate"" Author=""A. Tester"" />
  <Property name=""DrawingNumber"" value=""TP-7"" />
  <Model name=""Plate.SLDPRT""><Summary Title=""Plate part"" /><Property name=""Material"" value=""S355"" /></Model>
  <Sheet name=""Sheet1"">
    <View name=""V1"" model=""Plate.SLDPRT"" x=""0.1"" y=""0.1"" outline=""0.05 0.05 0.15 0.15"">
      <Dimension id=""e1"" x=""0.1"" y=""0.16"" all=""50""><Value value=""50"" tol=""swTolBILAT"" min=""-0.0001"" max=""0.0002"" /></Dimension>
      <Dimension id=""e2"" x=""0.16"" y=""0.1"" all=""30""><Value value=""30"" direction=""0 1 0"" tol=""swTolBILAT"" min=""-0.0003"" max=""0.0001"" /></Dimension>
    </View>
  </Sheet>
</Drawing>";

        /// <summary>
        /// Unique for each session; it becomes the config home, holds the drawing file and is
        /// deleted in Dispose.
        /// </summary>
        public readonly string Folder = Path.Combine(Path.GetTempPath(), "sw-" + Guid.NewGuid().ToString("N"));
        public readonly SldWorks Application = new SldWorks();
        public readonly SwAddin AddIn = new SwAddin();
        public readonly ICommandManager Manager;
        public readonly DrawingDoc Drawing;
        public readonly AddInApplication Host;
        /// <summary>
        /// The previous value is kept so that Dispose can restore it; if it was null, setting null
        /// again removes the variable.
        /// </summary>
        private readonly string _configHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME");

        /// <summary>The plate drawing; further sheets are added after its first.</summary>
        public SolidWorksSession(string moreSheets = "")
        {
            Directory.CreateDirectory(Folder);
            // The add-in keeps its settings under the application data folder: a fresh one, seeded from the shipped defaults.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Folder);
            // Unlicensed: the add-in says so once; licensed commands are called below through their callbacks.
            Answer(() => AddIn.ConnectToSW(Application, 1), f => f.Close());
            // The command manager the add-in registered with on connecting; Call invokes callbacks
            // on it by name.
            Manager = Application.GetCommandManager(1);
            // The non-public AddInApplication gives the tests its settings and project handlers
            // directly.
            Host = (AddInApplication)typeof(SwAddin).GetProperty("AddInApplication", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(AddIn);
            var file = Path.Combine(Folder, "drawing.swdrw");
            // Extra sheets are spliced in before the closing tag, so they follow Sheet1.
            File.WriteAllText(file, Plate.Replace("</Drawing>", moreSheets + "</Drawing>"));
            Drawing = (DrawingDoc)Application.OpenDoc(file);
        }

        /// <summary>
        /// Unlike the stamp tests' session, sheet-level contents come before view contents here.
        /// </summary>
        public IEnumerable<Entity> Entities => Drawing.AllSheets.SelectMany(s => s.Contents.Concat(s.AllViews.SelectMany(v => v.Contents)));

        /// <summary>
        /// Every block instance counts as a stamp; the plate drawing has no other blocks.
        /// </summary>
        public List<SketchBlockInstance> Stamps => Entities.OfType<SketchBlockInstance>().ToList();

        /// <summary>Calls an add-in callback as the host does.</summary>
        public int Call(string function, params Action<Form>[] answers)
        {
            // Call returns the callback's int result, which the tests use for Enabled callbacks.
            var result = 0;
            Answer(() => result = Manager.Call(function), answers);
            return result;
        }

        /// <summary>A test plan type of its own symbol, saved in the type settings as the options page saves one.</summary>
        public TestplanType AddType(string name, string layer)
        {
            var settings = Host.SettingsHandler.TestplanTypeSettings;
            // The new symbol is a clone of the first, and its id "SYM" + name turns up in the
            // stamp block names.
            var symbol = settings.Symbols[0].Clone();
            symbol.Id = "SYM" + name;
            // The key comes from the settings' next-key method, and the layer is what stamps of
            // this type are placed on.
            var type = new TestplanType { DisplayName = name, Layer = layer, Key = settings.GetNextTestplanTypeKey(), SymbolDefinition = symbol };
            settings.Symbols.Add(symbol);
            settings.TestplanTypes.Add(type);
            // Saved to the settings file in the temporary config home, where the add-in reads its
            // types.
            settings.Save();
            return type;
        }

        /// <summary>A project parameter definition filled in the editor, saved as the options page saves one.</summary>
        public ParameterDefinition AddParameter(string key, string sourceKey = "")
        {
            var settings = Host.SettingsHandler.ProjectParameterSettingsHandler;
            // Rank equals the current count, so the new definition follows the existing ones;
            // SourceKey ties it to a file property of that key.
            var definition = new ParameterDefinition(key) { DisplayName = key, ParameterType = EnumParameterType.Text, DefaultValue = "", SourceType = SourceTypeInfo.GetByKey(-1), SourceKey = sourceKey, Rank = settings.ParameterDefinitions.Count };
            settings.ParameterDefinitions.Add(definition);
            settings.Save();
            return definition;
        }

        /// <summary>
        /// The same Base64 form the add-in stores, so results compare directly with GetElementId
        /// and GetStampId.
        /// </summary>
        public string PersistId(object entity) => Convert.ToBase64String(Drawing.Extension.GetPersistReference3(entity));

        /// <summary>
        /// Single throws unless the entity is on exactly one sheet.
        /// </summary>
        public Sheet SheetOf(Entity entity) => Drawing.AllSheets.Single(s => s.Contents.Concat(s.AllViews.SelectMany(v => v.Contents)).Contains(entity));

        /// <summary>
        /// Runs an action that opens modal dialogs; each answer in turn is given the topmost open form. Fails when an
        /// answer fails or is left over.
        /// </summary>
        public static void Answer(Action action, params Action<Form>[] answers)
        {
            // next indexes the answers; pending is true from scheduling an answer until it runs;
            // failure keeps the exception from an answer.
            var next = 0;
            var pending = false;
            Exception failure = null;
            using (var timer = new Timer { Interval = 150 })
            {
                // Mono does not tick a timer again while its tick runs, so each answer runs after the tick: a dialog that
                // the answer opens is then answered too.
                timer.Tick += (s, e) =>
                {
                    // The last visible form in OpenForms is taken as the topmost one.
                    var form = System.Windows.Forms.Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible);
                    // After a failure each visible form is closed, tick by tick, so the action's
                    // modal loops end and the action returns.
                    if (form != null && failure != null) form.Close();
                    // Nothing happens while an answer is scheduled but not yet run, or once every
                    // answer has been used.
                    if (form == null || pending || next >= answers.Length || failure != null) return;
                    var answer = answers[next++];
                    pending = true;
                    form.BeginInvoke((Action)(() =>
                    {
                        pending = false;
                        try { answer(form); }
                        catch (Exception ex) { failure = ex; }
                    }));
                };
                timer.Start();
                action();
            }
            // The answer's exception is wrapped and thrown only after the action has returned.
            if (failure != null) throw new InvalidOperationException("Answering a dialog failed", failure);
            // Every answer must have been used; a dialog that never appeared leaves next short.
            Assert.Equal(answers.Length, next);
        }

        /// <summary>The text of a message box (Mono's message box form draws it).</summary>
        public static string Message(Form form) => (string)form.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance)?.GetValue(form);

        /// <summary>Answers a message box as its button would.</summary>
        public static void Reply(Form form, DialogResult result) => form.DialogResult = result;

        public static IEnumerable<Control> All(Control control) => control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(All(c)));

        /// <summary>
        /// Searches all descendants; Single throws when the name is absent or appears more than
        /// once.
        /// </summary>
        public static T Find<T>(Form form, string name) where T : Control => (T)form.Controls.Find(name, true).Single();

        /// <summary>
        /// Goes through Reach, so a hidden or covered button fails instead of being clicked.
        /// </summary>
        public static void Click(Form form, string name) => ((Button)Reach(form, name)).PerformClick();

        public static Control Reach(Form form, string name) => Reach(Find<Control>(form, name));

        /// <summary>
        /// What a click at the middle of the control reaches, going down from its window through the visible child at
        /// that point: the control or a part of it (an editor's text box). Fails when another control covers it or it
        /// lies outside the window.
        /// </summary>
        public static Control Reach(Control target)
        {
            // The target's centre is carried into the form's client coordinates by way of screen
            // coordinates.
            var point = target.FindForm().PointToClient(target.PointToScreen(new System.Drawing.Point(target.Width / 2, target.Height / 2)));
            Control hit = target.FindForm();
            // Each round descends into the visible child under the point and moves the point into
            // its coordinates. It stops when there is no child there or the point leaves the
            // client area.
            for (Control child; hit.ClientRectangle.Contains(point) && (child = hit.GetChildAtPoint(point, GetChildAtPointSkip.Invisible)) != null; hit = child)
                point = child.PointToClient(hit.PointToScreen(point));
            // For a composite editor the hit can be an inner text box, which Contains accepts.
            Assert.True(hit == target || target.Contains(hit), $"A click on {target.Name} '{target.Text}' reaches {hit.Name} ({hit.GetType().Name}).");
            return hit;
        }

        public void Dispose()
        {
            // An ArgumentException from disconnecting is swallowed so the rest of the cleanup
            // still runs.
            try { AddIn.DisconnectFromSW(); } catch (ArgumentException) { }
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _configHome);
            // An IOException while deleting is ignored, leaving the folder behind.
            try { Directory.Delete(Folder, true); } catch (IOException) { }
        }
    }

    /// <summary>
    /// Jobs of the SolidWorks add-in around test plan types, project parameters, the test-step grid and the table,
    /// each from the add-in's start in the SolidWorks stand-in.
    /// </summary>
    public class SolidWorksTypesTests
    {
        [Fact]
        public void SelectingATypeInTheFlyoutMakesLaterStampsUseItsLayerAndSymbol()
        {
            using (var session = new SolidWorksSession())
            {
                // A second type with its own symbol clone on layer INSPECTION.
                var inspection = session.AddType("Inspection", "INSPECTION");
                // The host asks for the items when the flyout opens.
                session.Call("SelectTestplanCallback");
                var flyout = session.Manager.Flyouts.Single();
                Assert.Equal(new[] { "Default", "Inspection" }, flyout.Items.Select(i => i.Name));
                Assert.Equal(0, session.Call(flyout.Items[1].EnableCallback));

                var message = "";
                // Choosing the item shows a message box naming the type; its text is read and the
                // box closed.
                session.Call(flyout.Items[1].Callback, f => { message = SolidWorksSession.Message(f); f.Close(); });
                Assert.Contains("Inspection", message);
                Assert.Same(inspection, TestplanTypeHandler.Instance.ActiveType);

                // Automatic stamping now runs for the active Inspection type.
                session.Call("CommandCreateAutomaticExecute");
                Assert.Equal(2, session.Stamps.Count);
                Assert.All(session.Stamps, s => Assert.Equal("INSPECTION", s.Layer));
                // Block names start with the stamp prefix, then the type's FullKey, then the
                // symbol id and an underscore.
                Assert.All(session.Stamps, s => Assert.StartsWith("VDA_Stamp_" + inspection.FullKey + "SYMInspection_", s.BlockDefinition.GetName()));
                Assert.Equal(2, session.Host.ProjectHandler.GetProject(inspection).TestSteps.Count);
                // The default type's project stays empty.
                Assert.Empty(session.Host.ProjectHandler.GetProject(session.Host.SettingsHandler.TestplanTypeSettings.TestplanTypes[0]).TestSteps);
            }
        }

        [Fact]
        public void ShowLayerTurnsTheActiveTypesStampLayerOffAndOn()
        {
            using (var session = new SolidWorksSession())
            {
                session.Call("CommandCreateAutomaticExecute");
                // The default type's layer, looked up by name after stamping.
                var layer = session.Drawing.GetLayerManager().GetLayer("TALRATRA.Testplan.SolidWorks");
                Assert.True(layer.Visible);
                Assert.Equal(0, session.Call("CommandShowLayerEnabled"));
                // Each call toggles the visibility of the active type's layer.
                session.Call("CommandShowLayerExecute");
                Assert.False(layer.Visible);
                session.Call("CommandShowLayerExecute");
                Assert.True(layer.Visible);
            }
        }

        [Fact]
        public void ATypeAddedOnTheOptionsTypesPageAppearsInTheFlyout()
        {
            using (var session = new SolidWorksSession())
            {
                // The stored password hash lets the unlock dialog accept "admin".
                session.Host.SettingsHandler.OptionsPassword = (string)Talratra.Security.PasswordHash.CreateHash("admin");
                string page = null;
                List<string[]> rows = null;
                // In order: the options form (read the page, unlock), the password dialog, the
                // options form again (add a type), the type editor, the options form (read the
                // grid, close), and the question on closing.
                session.Call("CommandEditTestplanTypesExecute",
                    f => { page = SolidWorksSession.Find<Control>(f, "tvNavigation").Text; SolidWorksSession.Click(f, "btnUnlock"); },
                    f => { SolidWorksSession.Find<Control>(f, "txtPassword").Text = "admin"; SolidWorksSession.Click(f, "btnOK"); },
                    f => SolidWorksSession.Click(f, "btnAddTestplanType"),
                    f =>
                    {
                        // Text is set on whatever Reach returns, that is, what a click at the
                        // control's centre would hit.
                        SolidWorksSession.Reach(f, "txtDisplayName").Text = "Incoming goods";
                        SolidWorksSession.Reach(f, "cmbLayer").Text = "INCOMING";
                        ((CheckBox)SolidWorksSession.Reach(f, "chkAddToleranceClass")).Checked = true;
                        var classes = (ComboBox)SolidWorksSession.Reach(f, "cmbToleranceClass");
                        classes.SelectedItem = classes.Items.OfType<ClassDefinition>().Single(c => c.Name == "ISO 2768-m");
                        SolidWorksSession.Click(f, "btnOK");
                    },
                    f =>
                    {
                        // The page's grid as it shows the types, the new one included.
                        rows = SolidWorksSession.Find<Control>(f, "gridTestplanTypes").Controls.OfType<DataGridView>().Single().Rows.Cast<DataGridViewRow>()
                            .Select(r => r.Cells.Cast<DataGridViewCell>().Select(c => (string)c.FormattedValue).ToArray()).ToList();
                        SolidWorksSession.Click(f, "btnClose");
                    },
                    // The licence page, saved in admin mode, finds its local-mode fields differ from the stored defaults and asks for a restart.
                    f => f.Close());
                Assert.Equal("Testplan types", page);
                // Columns: name, layer, tolerance class and symbol; the default type has no class.
                Assert.Equal(new[] { new[] { "Default", "TALRATRA.Testplan.SolidWorks", "", "Circle" }, new[] { "Incoming goods", "INCOMING", "ISO 2768-m", "Circle" } }, rows);

                session.Call("SelectTestplanCallback");
                Assert.Equal(new[] { "Default", "Incoming goods" }, session.Manager.Flyouts.Single().Items.Select(i => i.Name));
                // The item's callback shows a message box, closed here; afterwards the new type is
                // the active one.
                session.Call("TestplanTypeItemCallback2", f => f.Close());
                Assert.Equal("INCOMING", TestplanTypeHandler.Instance.ActiveType.Layer);
            }
        }

        [Fact]
        public void CopyToLayerGivesTheTargetTypeCopiesOfTheStepsWithStampsOfItsOwnAndTheParameters()
        {
            // A second sheet with one dimension: each sheet copies its own steps, their stamps on that sheet.
            using (var session = new SolidWorksSession(@"<Sheet name=""Sheet2""><View name=""V2"" x=""0.1"" y=""0.1"" outline=""0.05 0.05 0.15 0.15"">
  <Dimension id=""e3"" x=""0.1"" y=""0.16"" all=""20""><Value value=""20"" tol=""swTolNONE"" /></Dimension></View></Sheet>"))
            {
                var inspection = session.AddType("Inspection", "INSPECTION");
                session.AddParameter("Order");
                var standard = TestplanTypeHandler.Instance.ActiveType;
                session.Call("CommandCreateAutomaticExecute");
                var source = session.Host.ProjectHandler.GetProject();
                // The value is saved on the default type's project, which is the copy's source.
                source.Parameters[0].Value = "4711";
                session.Host.ProjectHandler.SaveProject(source);
                var sourceStamps = session.Stamps;

                Assert.Equal(1, session.Call("CommandCopyToLayerEnabled"));
                session.Call("CommandCopyToLayerExecute", f =>
                {
                    // Index 1 selects the target whose project is checked below as Inspection's;
                    // parameters are copied too.
                    SolidWorksSession.Find<ComboBoxEdit>(f, "cmbTarget").SelectedIndex = 1;
                    SolidWorksSession.Find<CheckEdit>(f, "chkCopyParameter").Checked = true;
                    SolidWorksSession.Click(f, "btnOK");
                });

                // Copying leaves the active type unchanged.
                Assert.Same(standard, TestplanTypeHandler.Instance.ActiveType);
                // The copies are the stamps that did not exist before, one for each of e1, e2 and
                // e3.
                var copies = session.Stamps.Except(sourceStamps).ToList();
                Assert.Equal(3, copies.Count);
                Assert.All(copies, s => Assert.Equal("INSPECTION", s.Layer));
                var target = session.Host.ProjectHandler.GetProject(inspection);
                source = session.Host.ProjectHandler.GetProject(standard);
                // The copied steps keep the order, element ids and numbers of the source.
                Assert.Equal(source.TestSteps.Select(t => t.GetElementId()), target.TestSteps.Select(t => t.GetElementId()));
                Assert.Equal(source.TestSteps.Select(t => t.Number), target.TestSteps.Select(t => t.Number));
                // Each copied stamp sits on the sheet of its step's element, so e3's copy lands on
                // Sheet2.
                Assert.All(target.TestSteps, t => Assert.Same(session.SheetOf(session.Entities.Single(e => session.PersistId(e) == t.GetElementId())),
                    session.SheetOf(copies.Single(c => session.PersistId(c) == t.GetStampId()))));
                Assert.Equal(copies.Select(session.PersistId).OrderBy(i => i), target.TestSteps.Select(t => t.GetStampId()).OrderBy(i => i));
                // The source steps still point at the original stamps.
                Assert.Equal(sourceStamps.Select(session.PersistId).OrderBy(i => i), source.TestSteps.Select(t => t.GetStampId()).OrderBy(i => i));
                Assert.Equal("4711", target.Parameters.Single().Value);
            }
        }

        [Fact]
        public void ProjectParametersAreSavedAndRefreshedFromTheDrawingsAndItsModelsProperties()
        {
            using (var session = new SolidWorksSession())
            {
                // Order has no source; Drawing, Author and Material are tied to file property
                // keys.
                session.AddParameter("Order");
                session.AddParameter("Drawing", "DRAWINGNO");
                session.AddParameter("Author", "AUTHOR");
                session.AddParameter("Material", "MATERIAL");
                var files = session.Host.SettingsHandler.FilePropertySettings;
                var drawing = Talratra.Testplan.PropertySource.GetByType(PropertySourceType.Drawing);
                var model = Talratra.Testplan.PropertySource.GetByType(PropertySourceType.PartAssembly);
                // DrawingNumber and Author come from the drawing, in the "UD" and "SI" sets, and
                // Material from the view's model. The plate gives TP-7, A. Tester and S355.
                files.Properties.Add(new FilePropertyInfo { Key = "DRAWINGNO", Name = "DrawingNumber", PropertySet = Talratra.Testplan.PropertySetDefinition.GetByShortcut("UD"), Source = drawing });
                files.Properties.Add(new FilePropertyInfo { Key = "AUTHOR", Name = "Author", PropertySet = Talratra.Testplan.PropertySetDefinition.GetByShortcut("SI"), Source = drawing });
                files.Properties.Add(new FilePropertyInfo { Key = "MATERIAL", Name = "Material", PropertySet = Talratra.Testplan.PropertySetDefinition.GetByShortcut("UD"), Source = model });

                Assert.Equal(0, session.Call("CommandProjectParameterEnabled"));
                // Refresh, then No at the question, then OK: no property value is taken over.
                session.Call("CommandProjectParameterExecute",
                    f => SolidWorksSession.Click(f, "btnRefresh"),
                    f => SolidWorksSession.Reply(f, DialogResult.No),
                    f => SolidWorksSession.Click(f, "btnOK"));
                Assert.All(session.Host.ProjectHandler.GetProject().Parameters, p => Assert.True(string.IsNullOrEmpty((string)p.Value)));

                var question = "";
                // Refresh answered Yes takes the property values over; the first row's editor then
                // gets 4711 for Order before OK.
                session.Call("CommandProjectParameterExecute",
                    f => SolidWorksSession.Click(f, "btnRefresh"),
                    f => { question = SolidWorksSession.Message(f); SolidWorksSession.Reply(f, DialogResult.Yes); },
                    f => { Editor(f, 0).EditValue = "4711"; SolidWorksSession.Click(f, "btnOK"); });
                Assert.NotEmpty(question);
                // Saving the drawing stores the project in it; it is read back from there.
                session.Application.SaveDoc(session.Drawing);
                // LoadData reads the project back from the saved drawing, so the values checked
                // next come from the file.
                session.Host.ProjectHandler.LoadData();
                // Values follow Rank: Order, Drawing, Author, Material.
                Assert.Equal(new object[] { "4711", "TP-7", "A. Tester", "S355" }, session.Host.ProjectHandler.GetProject().Parameters.Select(p => p.Value));
            }
        }

        [Fact]
        public void TheGridShowsTheStepsAndANumberEditedThereIsSavedAndShownOnTheStamp()
        {
            using (var session = new SolidWorksSession())
            {
                // e1 and e2 get numbers 1 and 2.
                session.Call("CommandCreateAutomaticExecute");
                // Kept to compare its element and stamp ids after the edit.
                var second = session.Host.ProjectHandler.GetProject().TestSteps.Single(t => t.Number == 2);
                var rows = new List<string[]>();
                // Each call appends the NUMBER column of the grid's DataTable as it stands.
                Action<Form> read = f => rows.Add(((System.Data.DataTable)SolidWorksSession.Find<GridControl>(f, "gridTestSteps").DataSource).Rows.Cast<System.Data.DataRow>().Select(r => (string)r["NUMBER"]).ToArray());

                Assert.Equal(0, session.Call("CommandCommandShowTestStepsEnabled"));
                // In order: the table form, the step editor, the table form, the step editor, the
                // table form, the step editor closed, and the table closed.
                session.Call("CommandCommandShowTestStepseExecute",
                    f =>
                    {
                        // The focused row 1 is step 2, which Edit opens.
                        read(f);
                        ((GridView)SolidWorksSession.Find<GridControl>(f, "gridTestSteps").MainView).FocusedRowHandle = 1;
                        SolidWorksSession.All(f).OfType<Button>().First(b => b.Text == "Edit").PerformClick();
                    },
                    f => { SolidWorksSession.Reach(f, "txtNumber").Text = "5"; SolidWorksSession.Click(f, "btnSave"); },
                    f =>
                    {
                        // After step 2 is saved as 5, the grid reads 1 and 5.
                        read(f);
                        // A second Init keeps one entry per tolerance class.
                        var tolerances = SolidWorksSession.Find<ComboBoxEdit>(f, "cmbCommonTolerances").Properties.Items;
                        int count = tolerances.Count;
                        ((frmTableView)f).Init(session.Host.SettingsHandler, session.Host.SettingsHandler.ExportSettingsHandler.ExportOptions);
                        // The item count must not grow on a repeated Init.
                        Assert.Equal(count, tolerances.Count);
                        SolidWorksSession.All(f).OfType<Button>().First(b => b.Text == "Edit").PerformClick();
                    },
                    // The selected first step is renumbered away; Edit then takes the step now in the focused first row.
                    f => { SolidWorksSession.Reach(f, "txtNumber").Text = "7"; SolidWorksSession.Click(f, "btnSave"); },
                    f => { read(f); SolidWorksSession.All(f).OfType<Button>().First(b => b.Text == "Edit").PerformClick(); },
                    f => { Assert.Equal("5", SolidWorksSession.Reach(f, "txtNumber").Text); f.Close(); },
                    f => f.Close());

                // Worked through: 1,2 at the start; 1,5 after step 2 became 5; then 5,7 after step
                // 1 became 7.
                Assert.Equal(new[] { new[] { "1", "2" }, new[] { "1", "5" }, new[] { "5", "7" } }, rows);
                var steps = session.Host.ProjectHandler.GetProject().TestSteps;
                Assert.Equal(new[] { 5, 7 }, steps.Select(t => t.Number).OrderBy(n => n));
                var edited = steps.Single(t => t.Number == 5);
                Assert.Equal(second.GetElementId(), edited.GetElementId());
                // Same element but a new stamp: the stamp is replaced when the number changes, and
                // the old one is gone, leaving two.
                Assert.NotEqual(second.GetStampId(), edited.GetStampId());
                var stamp = session.Stamps.Single(s => session.PersistId(s) == edited.GetStampId());
                Assert.Equal("5", ((Note)stamp.GetAttributes()[0]).GetText());
                Assert.Equal(2, session.Stamps.Count);
            }
        }

        [Fact]
        public void TheTableOfTheChosenDefinitionIsPlacedAtThePickedPointWithItsExtraRowsAndMergedCells()
        {
            using (var session = new SolidWorksSession())
            {
                session.Call("CommandCreateAutomaticExecute");
                // The shipped definition, with a header and a footer row as the options page adds them.
                var tables = session.Host.SettingsHandler.TableSettingsHandler;
                var definition = tables.TableDefinitionList.Single();
                // {MERGE} joins a cell to the one on its left. R1 gives Plate over columns 0–1 and
                // Rev. B over 2–3; R2 gives Checked: over 0–2 and an empty column 3.
                definition.Rows.Add(new Talratra.Testplan.Common.Tables.Settings.RowDefinitionInfo { Id = "R1", Rank = 0, Header = true, Values = "Plate;{MERGE};Rev. B;{MERGE}" });
                definition.Rows.Add(new Talratra.Testplan.Common.Tables.Settings.RowDefinitionInfo { Id = "R2", Rank = 1, Values = "Checked:;{MERGE};{MERGE};" });
                // Saved so that the command reads the changed definition.
                tables.Save();

                Assert.Equal(0, session.Call("CommandCreateTableEnabled"));
                var mouse = session.Drawing.ActiveView.GetMouse();
                // The timer clicks on each tick while handlers are attached: screen point (300,
                // 200), sheet point (0.25, 0.2).
                using (var pick = new Timer { Interval = 100 })
                {
                    // The user picks the point once the command waits for it.
                    pick.Tick += (s, e) => { if (mouse.HasHandlers) mouse.Click(300, 200, 0.25, 0.2); };
                    pick.Start();
                    // OK in the table dialog, where the shipped definition is the only one.
                    session.Call("CommandCreateTableExecute", f => SolidWorksSession.Click(f, "btnOK"));
                }

                var table = session.Entities.OfType<TableAnnotation>().Single();
                // The table is anchored at the picked point.
                Assert.Equal(new[] { 0.25, 0.2 }, table.GetAnnotation().GetPosition().Take(2));
                Assert.Equal("Test plan", table.Title);
                Assert.Equal(new[] { 0.01, 0.02, 0.02, 0.02 }, Enumerable.Range(0, table.ColumnCount).Select(table.GetColumnWidth));
                var cells = Enumerable.Range(0, table.RowCount).Select(r => Enumerable.Range(0, table.ColumnCount).Select(c => table[r, c]).ToArray()).ToArray();
                // Row 0 is the header, row 1 the column titles, rows 2–3 the steps and row 4 the
                // footer; merged cells read empty. e1 (50, -0.0001/+0.0002 m) shows -0.10/0.20 and
                // e2 (30, -0.0003/+0.0001) shows -0.30/0.10.
                Assert.Equal(new[]
                {
                    new[] { "Plate", "", "Rev. B", "" },
                    new[] { "No.", "Nominal", "Lower", "Upper" },
                    new[] { "1", "50.00", "-0.10", "0.20" },
                    new[] { "2", "30.00", "-0.30", "0.10" },
                    new[] { "Checked:", "", "", "" },
                }, cells);
                session.Application.SaveDoc(session.Drawing);
                // Merges as saved in the drawing XML, each giving row and column of its first
                // cell, then of its last.
                var merges = System.Xml.Linq.XDocument.Load(session.Drawing.GetPathName()).Descendants("Merge").Select(m => (string)m.Attribute("cells"));
                Assert.Equal(new[] { "0 0 0 1", "0 2 0 3", "4 0 4 2" }, merges);
            }
        }

        /// <summary>
        /// The grid's first child holds the in-place editors, and row picks the nth of them; row 0
        /// is Order.
        /// </summary>
        private static BaseEdit Editor(Form form, int row) => SolidWorksSession.Find<Control>(form, "gridParameter").Controls[0].Controls.OfType<BaseEdit>().ElementAt(row);
    }
}
