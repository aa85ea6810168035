/*
 * Drives the add-in's stamping commands against a drawing described in XML, then checks the test
 * steps and stamp blocks they produce. Each test builds a Session. It connects the add-in, reaches
 * its non-public AddInApplication by reflection, resets the shared settings and opens the drawing
 * from a temporary file. Dispose disconnects, resets the settings again and deletes the file.
 * Commands that open dialogs go through Run, where a WinForms timer feeds a queue of steps (dialog
 * answers, mouse clicks) while the command sits in its modal loop. The static Answered set and
 * Problems list are shared by every Run in the class.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using SolidWorks.Interop.sldworks;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.SolidWorks;
using Talratra.Testplan.SolidWorks.Data;
using Xunit;

namespace Talratra.Tests
{
    /// <summary>
    /// The stamping jobs of the SolidWorks add-in (008), run through its commands on drawings of the SolidWorks stand-in.
    /// Unlicensed, the commands are disabled: the tests call what the host calls behind the licence check.
    /// </summary>
    public class SolidWorksStampTests
    {
        // Sheet 1: view V1 (top left) with a dimension above, one right, a surface symbol below and a GTol left of it;
        // view V2 (top right, 1:2) with an angular dimension above it. Sheet 2: view V3 with one dimension.
        private const string Bracket = @"<Drawing lengthUnit='swMM' angularUnit='swDEGREES'>
  <Block name='Logo'><Circle values='0 0 0.01' /></Block>
  <Sheet name='Sheet1'>
    <View name='V1' x='0.1' y='0.22' outline='0.05 0.17 0.15 0.27'>
      <Gtol id='g1' x='0.03' y='0.2'><Frame symbols='&lt;IGTOL-POSI&gt;' values='0.05;;A;;' below='' /></Gtol>
      <Surface id='s1' x='0.1' y='0.15' symbol='swSFMachining_Req' text3='Ra 1.6' />
      <Dimension id='d2' x='0.17' y='0.22' all='40'><Value value='40' direction='0 1 0' tol='swTolSYMMETRIC' min='-0.0001' max='0.0001' /></Dimension>
      <Dimension id='d1' x='0.1' y='0.28' all='80'><Value value='80' direction='1 0 0' tol='swTolBILAT' min='-0.0001' max='0.0002' /></Dimension>
    </View>
    <View name='V2' x='0.3' y='0.22' scale='0.5' outline='0.25 0.17 0.35 0.27'>
      <Dimension id='a1' x='0.3' y='0.28' type='swAngularDimension' all='30°'><Value value='30' param='swDimensionParamTypeDoubleAngular' tol='swTolBILAT' min='-0.008727' max='0.008727' /></Dimension>
    </View>
    <Instance id='logo' name='Logo-1' block='Logo' x='0.4' y='0.02' />
  </Sheet>
  <Sheet name='Sheet2'>
    <View name='V3' x='0.1' y='0.1' outline='0.05 0.05 0.15 0.15'>
      <Dimension id='d3' x='0.1' y='0.16' all='25'><Value value='25' direction='1 0 0' tol='swTolNONE' /></Dimension>
    </View>
  </Sheet>
</Drawing>";

        [Fact]
        public void AutomaticStampingNumbersEveryElementOnceInViewOrder()
        {
            // Disposing the session at the end of the block disconnects the add-in and restores
            // the default settings, even when an assert fails.
            using (var s = new Session(Bracket))
            {
                s.Addin.CommandCreateAutomaticExecute();

                // Views in sheet order, then around each view: top, right, bottom, left; all sheets.
                Assert.Equal(new[] { "d1", "d2", "s1", "g1", "a1", "d3" }, s.Steps.OrderBy(t => t.Number).Select(t => s.ElementOf(t)));
                // Comparing the sorted numbers with 1..6 proves there are no gaps and no
                // duplicates, which the element-order check alone would not.
                Assert.Equal(Enumerable.Range(1, 6), s.Steps.Select(t => t.Number).OrderBy(n => n));
                // Pages follow the sheets: the five elements of Sheet1 get page 1 and d3 of Sheet2
                // gets page 2.
                Assert.Equal(new[] { 1, 1, 1, 1, 1, 2 }, s.Steps.OrderBy(t => t.Number).Select(t => t.Page));
                // The first attribute note of each stamp shows its step's number as text, so
                // drawing and project agree.
                Assert.All(s.Steps, t => Assert.Equal(t.Number.ToString(), s.Number(s.StampOf(t))));
                // With no other type selected, the stamps go on the layer of the default test plan
                // type.
                Assert.All(s.Stamps, i => Assert.Equal("TALRATRA.Testplan.SolidWorks", i.Layer));
                Assert.Equal(6, s.Stamps.Count);

                // d1 is stored as 80 with tolerances -0.0001/+0.0002 in metres. The step holds
                // millimetres, so the deviations must come out as -0.1 and +0.2.
                var d1 = (TestStepDimension)s.StepOf("d1");
                Assert.Equal(80, d1.NominalValue.Value);
                Assert.Equal("mm", d1.NominalValue.Unit.Identifier);
                Assert.Equal(0.2, d1.NominalValue.Deviation.UpperDeviation.Value, 6);
                Assert.Equal(-0.1, d1.NominalValue.Deviation.LowerDeviation.Value, 6);
                // d2 is symmetric with min -0.0001, so its lower deviation is -0.1 mm as well.
                Assert.Equal(-0.1, ((TestStepDimension)s.StepOf("d2")).NominalValue.Deviation.LowerDeviation.Value, 6);
                // a1's tolerances are given in radians; ±0.008727 rad is about ±0.5°, which is
                // what the upper deviation must read to three places.
                var a1 = (TestStepDimension)s.StepOf("a1");
                Assert.Equal(EnumDimensionType.Angle, a1.NominalValue.ValueType);
                Assert.Equal(30, a1.NominalValue.Value);
                Assert.Equal(0.5, a1.NominalValue.Deviation.UpperDeviation.Value, 3);
                // Surface symbols and GTols become steps of their own types, not dimension steps.
                Assert.Equal(EnumTestStepType.Surface, s.StepOf("s1").TestStepType);
                Assert.Equal(EnumTestStepType.GeometricTolerance, s.StepOf("g1").TestStepType);

                // The arrow of a stamp points from the stamp towards its element.
                var stamp = s.StampOf(d1);
                // The first sketch line of the stamp block is taken as the arrow. Its values after
                // the first two are used as the tip, relative to the block origin.
                var tip = stamp.BlockDefinition.AllSegments.Where(g => g.Describe() == "Sketch Line").Select(g => s.Values(g).Skip(2).ToArray()).First();
                var element = s.Find("d1") as DisplayDimension;
                var at = s.SheetPoint(stamp);
                // Only signs are compared: in x and in y, the tip must lie on the same side as the
                // dimension's position lies from the stamp's sheet point.
                Assert.Equal(Math.Sign(element.GetAnnotation().GetPosition()[0] - at[0]), Math.Sign(tip[0]));
                Assert.Equal(Math.Sign(element.GetAnnotation().GetPosition()[1] - at[1]), Math.Sign(tip[1]));

                // A second run finds every element already stamped and adds nothing, so both
                // counts stay at six.
                s.Addin.CommandCreateAutomaticExecute();
                Assert.Equal(6, s.Steps.Count);
                Assert.Equal(6, s.Stamps.Count);
            }
        }

        [Fact]
        public void ManualStampingAsksForTheFirstElementAndNumbersTheRestOfTheBatch()
        {
            using (var s = new Session(Bracket))
            {
                // The selection holds only d1, so the manual command opens one step dialog; the
                // name typed there is saved on the step.
                s.Drawing.SelectByUser(new[] { s.Find("d1") });
                Run(s.Addin.CommandCreateManualExecute, Dialog(f => { SolidWorksSession.Reach(f, "txtName").Text = "Length"; Click(f, "btnSave"); }));
                Assert.Equal(1, s.StepOf("d1").Number);
                Assert.Equal("Length", s.StepOf("d1").Name);

                // d1 is already stamped and skipped; d2 takes number 1 (inserted before d1), the rest follow without a dialog.
                s.Drawing.SelectByUser(new[] { s.Find("d1"), s.Find("d2"), s.Find("s1"), s.Find("g1") });
                // d2 is given number 1 although d1 holds it, and auto-numbering is checked. A
                // second dialog follows and is answered Yes. Run fails on any further dialog, so
                // s1 and g1 are stamped without one.
                Run(s.Addin.CommandCreateManualExecute,
                    Dialog(f =>
                    {
                        SolidWorksSession.Reach(f, "txtNumber").Text = "1";
                        ((CheckBox)SolidWorksSession.Reach(f, "chkAutoNumber")).Checked = true;
                        Click(f, "btnSave");
                    }),
                    Dialog(f => Click(f, "Yes")));
                // Worked through: d2 takes 1 and d1 moves to 2; s1 and g1 continue with 3 and 4.
                Assert.Equal(new[] { "d2", "d1", "s1", "g1" }, s.Steps.OrderBy(t => t.Number).Select(t => s.ElementOf(t)));
                Assert.Equal(Enumerable.Range(1, 4), s.Steps.Select(t => t.Number).OrderBy(n => n));
                Assert.Equal(4, s.Stamps.Count);
                Assert.All(s.Steps, t => Assert.Equal(t.Number.ToString(), s.Number(s.StampOf(t))));

                // Cancel (discarding the new step) ends the batch with an error message: neither selected element gets a stamp.
                var errors = new List<string>();
                s.Drawing.SelectByUser(new[] { s.Find("a1"), s.Find("d3") });
                // Three dialogs in turn: Cancel on the step dialog, Yes on the next, and the final
                // message, whose title is recorded before it is closed.
                Run(s.Addin.CommandCreateManualExecute, Dialog(f => Click(f, "btnCancel")), Dialog(f => Click(f, "Yes")), Dialog(f => { errors.Add(f.Text); f.Close(); }));
                // The counts are unchanged: neither a1 nor d3 got a step or a stamp.
                Assert.Equal(4, s.Steps.Count);
                Assert.Equal(4, s.Stamps.Count);
                Assert.Equal(new[] { "Error" }, errors);
            }
        }

        [Fact]
        public void FreeStampGoesToThePickedPointWithAStepOfTheChosenType()
        {
            // With Sheet1 at scale 1:2, the picked sheet point has to survive a conversion that is
            // not one to one.
            using (var s = new Session(Bracket.Replace("<Sheet name='Sheet1'>", "<Sheet name='Sheet1' scale='1:2'>")))
            {
                // The mouse step returns false until the command has hooked the view's mouse. The
                // click at sheet point (0.2, 0.05) therefore lands only while the command waits
                // for it, and the save dialog follows.
                Run(s.Addin.CommandCreateFreeExecute,
                    Dialog(f =>
                    {
                        // The type dialog holds a single combo box; the Value type is picked from
                        // its TestStepTypeInfo items.
                        var types = Controls(f).OfType<ComboBox>().Single();
                        types.SelectedItem = types.Items.Cast<TestStepTypeInfo>().Single(i => i.TestStepType == EnumTestStepType.Value);
                        Click(f, "OK");
                    }),
                    () => s.Drawing.ActiveView.GetMouse().HasHandlers && Do(() => s.Drawing.ActiveView.GetMouse().Click(10, 10, 0.2, 0.05)),
                    Dialog(f => Click(f, "btnSave")));

                var step = s.Steps.Single();
                Assert.Equal(EnumTestStepType.Value, step.TestStepType);
                // A free stamp belongs to no element, so its element id is empty.
                Assert.Equal("", step.GetElementId());
                var stamp = s.StampOf(step);
                Assert.Equal("1", s.Number(stamp));
                // The stamp sits on the sheet itself rather than in a view, and its sheet point
                // matches the pick within 1e-9.
                Assert.IsType<Sheet>(stamp.Owner);
                Assert.Equal(new[] { 0.2, 0.05 }, s.SheetPoint(stamp), new Close());
            }
        }

        [Fact]
        public void EditingTheNumberOfAStampShiftsTheCollidingSteps()
        {
            using (var s = new Session(Bracket))
            {
                // After automatic stamping s1 holds number 3.
                s.Addin.CommandCreateAutomaticExecute();
                s.Drawing.SelectByUser(new[] { s.StampOf(s.StepOf("s1")) });
                // s1's stamp is edited to number 1 with the text "Face A", and the dialog that
                // follows the save is answered Yes.
                Run(s.Addin.CommandEditExecute,
                    Dialog(f =>
                    {
                        SolidWorksSession.Reach(f, "txtNumber").Text = "1";
                        SolidWorksSession.Reach(f, "txtText").Text = "Face A";
                        Click(f, "btnSave");
                    }),
                    Dialog(f => Click(f, "Yes")));

                // Worked through: s1 moves from 3 to 1, d1 and d2 move up from 1 and 2 to 2 and 3,
                // and g1, a1 and d3 keep 4, 5 and 6, because the slot s1 left is filled.
                Assert.Equal(new[] { "s1", "d1", "d2", "g1", "a1", "d3" }, s.Steps.OrderBy(t => t.Number).Select(t => s.ElementOf(t)));
                Assert.Equal(Enumerable.Range(1, 6), s.Steps.Select(t => t.Number).OrderBy(n => n));
                Assert.Equal("Face A", s.StepOf("s1").Text);
                Assert.Equal(6, s.Stamps.Count);
                Assert.All(s.Steps, t => Assert.Equal(t.Number.ToString(), s.Number(s.StampOf(t))));
            }
        }

        [Fact]
        public void RefreshKeepsMovedStampsAndRenumberingCloses()
        {
            // The 1:2 sheet scale makes view, sheet and owner coordinates differ for the position
            // checks.
            using (var s = new Session(Bracket.Replace("<Sheet name='Sheet1'>", "<Sheet name='Sheet1' scale='1:2'>")))
            {
                // Only the current sheet: d3 on sheet 2 stays as it is.
                s.App.SettingsHandler.ActiveSheetOnly = true;
                // Stamps d1, d2, s1, g1 and a1 as 1 to 5 on Sheet1 only.
                s.Addin.CommandCreateAutomaticExecute();
                // A free Text stamp at sheet point (0.3, 0.05) becomes step 6 with an empty
                // element id.
                s.App.StampHandler.InsertStamp(new DrawingElement { StampPosition = new Point(0.3, 0.05, 0) }, true, EnumTestStepType.Text);
                // A snapshot of number to element, which the refresh must leave unchanged.
                var numbers = s.Steps.ToDictionary(t => t.Number, t => s.ElementOf(t));
                var moved = new[] { s.StampOf(s.StepOf("d2")), s.StampOf(s.Steps.Single(t => t.GetElementId() == "")) };
                // Each moved stamp's target is its current sheet point shifted by 0.01 in x and in
                // y.
                var targets = moved.Select(m => s.SheetPoint(m).Select(v => v + 0.01).ToArray()).ToList();
                // InstancePosition is held in the coordinates of the view or sheet that owns the
                // stamp, so the shifted sheet point is converted back with FromSheet.
                foreach (var stamp in moved)
                    stamp.InstancePosition = new MathPoint(stamp.Owner.FromSheet(s.SheetPoint(stamp)[0] + 0.01, s.SheetPoint(stamp)[1] + 0.01));
                ((DisplayDimension)s.Find("d1")).GetDimension2(0).SetValue3(81, 1, null);
                // With this setting on, the refresh rereads element data; d1's value was changed
                // to 81 just before.
                s.App.SettingsHandler.RefreshStampData = true;

                s.Addin.CommandRefreshExecute();
                Assert.Equal(numbers, s.Steps.ToDictionary(t => t.Number, t => s.ElementOf(t)));
                Assert.Equal(6, s.Stamps.Count);
                Assert.All(s.Steps, t => Assert.Equal(t.Number.ToString(), s.Number(s.StampOf(t))));
                // The moved stamps stay where they were put instead of being placed again.
                Assert.Equal(targets[0], s.SheetPoint(s.StampOf(s.StepOf("d2"))), new Close());
                Assert.Equal(targets[1], s.SheetPoint(s.StampOf(s.Steps.Single(t => t.GetElementId() == ""))), new Close());
                Assert.Equal(81, ((TestStepDimension)s.StepOf("d1")).NominalValue.Value);

                // Deleting stamps 2 and 5 leaves gaps; renumbering closes them in the order of the numbers.
                s.Drawing.SelectByUser(new[] { s.StampOf(s.StepOf("d2")), s.StampOf(s.StepOf("a1")) });
                // Deleting the stamps as a user would also removes their steps, leaving numbers 1,
                // 3, 4 and 6.
                s.Drawing.DeleteByUser();
                s.Addin.CommandRefreshRenumberExecute();
                // Worked through: d1 stays 1, s1 goes 3→2, g1 4→3, and the free stamp 6→4; the
                // empty string is the free stamp's decoded element id.
                Assert.Equal(new[] { "d1", "s1", "g1", "" }, s.Steps.OrderBy(t => t.Number).Select(t => s.ElementOf(t)));
                Assert.Equal(Enumerable.Range(1, 4), s.Steps.Select(t => t.Number).OrderBy(n => n));
                Assert.Equal(4, s.Stamps.Count);
                Assert.All(s.Steps, t => Assert.Equal(t.Number.ToString(), s.Number(s.StampOf(t))));
            }
        }

        [Fact]
        public void DeleteAllRemovesTheStampsAndStepsOfTheActiveType()
        {
            using (var s = new Session(Bracket))
            {
                s.Addin.CommandCreateAutomaticExecute();
                // Delete-all asks for confirmation, which is answered Yes.
                Run(s.Addin.CommandDeleteAllExecute, Dialog(f => Click(f, "Yes")));

                Assert.Empty(s.Steps);
                Assert.Empty(s.Stamps);
                // Only stamps and steps go: the Logo block instance and the dimension remain.
                Assert.NotNull(s.Find("logo"));
                Assert.NotNull(s.Find("d1"));
            }
        }

        [Fact]
        public void ChamferStepTakesAngleAndLengthWhateverTheOrderOfItsParts()
        {
            // c1 lists the length before the angle and c2 the angle before the length; the angle
            // is marked by its angular parameter type.
            var chamfers = @"<Drawing lengthUnit='swMM' angularUnit='swDEGREES'>
  <Sheet name='Sheet1'>
    <View name='V1' x='0.1' y='0.22' outline='0.05 0.17 0.15 0.27'>
      <Dimension id='c1' x='0.1' y='0.28' type='swChamferDimension'><Value value='1.414' /><Value value='45' param='swDimensionParamTypeDoubleAngular' /></Dimension>
      <Dimension id='c2' x='0.17' y='0.22' type='swChamferDimension'><Value value='45' param='swDimensionParamTypeDoubleAngular' /><Value value='1.414' /></Dimension>
    </View>
  </Sheet>
</Drawing>";
            using (var s = new Session(chamfers))
            {
                s.Addin.CommandCreateAutomaticExecute();
                foreach (var id in new[] { "c1", "c2" })
                {
                    // Each must become a chamfer step with angle 45 and distance 1.0 to three
                    // places, not the raw 1.414, whichever value comes first.
                    var chamfer = Assert.IsType<TestStepChamfer>(s.StepOf(id));
                    Assert.Equal(45, chamfer.Angle.Value.Value, 6);
                    Assert.Equal(1.0, chamfer.Distance.Value.Value, 3);
                }
            }
        }

        [Fact]
        public void CommandsOnTheDrawingDoNothingWhenNoDocumentIsOpen()
        {
            using (var s = new Session(Bracket))
            {
                // With the drawing closed, each command must return without opening or creating a
                // document.
                s.Application.CloseDoc(s.Drawing);
                s.Addin.CommandRefreshExecute();
                s.Addin.CommandRefreshRenumberExecute();
                s.Addin.CommandCreateAutomaticExecute();
                s.Addin.CommandExportExecute();
                // The delete-all confirmation still appears, since Run fails when the Yes step is
                // left unused.
                Run(s.Addin.CommandDeleteAllExecute, Dialog(f => Click(f, "Yes")));
                Assert.Null(s.Application.ActiveDoc);
            }
        }

        [Fact]
        public void DeletionsFollowAndSavedStepsOfEveryTypeComeBackOnReopening()
        {
            using (var s = new Session(Bracket))
            {
                // TestplanTypeHandler.Instance is process-wide, so the finally block removes the
                // added type and restores the active type for later tests.
                var first = TestplanTypeHandler.Instance.ActiveType;
                // QS shares the default type's symbol but has its own layer and its own project.
                var second = new TestplanType { Key = "QS", DisplayName = "QS", Layer = "QS", SymbolDefinition = first.SymbolDefinition };
                var types = TestplanTypeHandler.Instance.GetAll();
                types.Add(second);
                try
                {
                    s.Addin.CommandCreateAutomaticExecute();
                    TestplanTypeHandler.Instance.ActiveType = second;
                    s.App.SettingsHandler.ActiveSheetOnly = true;
                    s.Drawing.ActivateSheet("Sheet1");
                    // QS on Sheet1 only gives five stamps (d1, d2, s1, g1, a1); with the six
                    // default stamps that makes 11.
                    s.Addin.CommandCreateAutomaticExecute();
                    TestplanTypeHandler.Instance.ActiveType = first;
                    Assert.Equal(11, s.Stamps.Count);

                    // A deleted dimension takes its steps of both types with it, their stamps go at the next idle.
                    s.Drawing.SelectByUser(new[] { s.Find("d2") });
                    // The deletion drops the default project to 5 steps and QS to 4 at once.
                    s.Drawing.DeleteByUser();
                    Assert.Equal(5, s.Steps.Count);
                    Assert.Equal(4, s.App.ProjectHandler.GetProject(second).TestSteps.Count);
                    // Stamps go only when the idle event is raised: 11 minus both d2 stamps gives
                    // 9.
                    s.Application.RaiseIdle();
                    Assert.Equal(9, s.Stamps.Count);

                    // A deleted stamp takes its step with it.
                    s.Drawing.SelectByUser(new[] { s.StampOf(s.StepOf("s1")) });
                    s.Drawing.DeleteByUser();
                    // The default type's s1 stamp takes only its own step; QS keeps its s1.
                    Assert.Equal(new[] { "d1", "g1", "a1", "d3" }, s.Steps.OrderBy(t => t.Number).Select(t => s.ElementOf(t)));

                    s.Application.SaveDoc(s.Drawing);
                    // The saved file text must contain the add-in's data marker, under which the
                    // steps are stored.
                    Assert.Contains("TALRATRA_TESTPLAN_SOLIDWORKS_DATA", System.IO.File.ReadAllText(s.File));
                    s.Application.CloseDoc(s.Drawing);
                    // Drawing is replaced so that every helper reads the reopened document.
                    s.Drawing = (DrawingDoc)s.Application.OpenDoc(s.File);

                    // Reloading does not close gaps: d1 1, g1 4, a1 5 and d3 6, as before the
                    // save.
                    Assert.Equal(new[] { 1, 4, 5, 6 }, s.Steps.Select(t => t.Number).OrderBy(n => n));
                    Assert.Equal(new[] { "d1", "g1", "a1", "d3" }, s.Steps.OrderBy(t => t.Number).Select(t => s.ElementOf(t)));
                    Assert.All(s.Steps, t => Assert.Equal(t.Number.ToString(), s.Number(s.StampOf(t))));
                    Assert.Equal(new[] { "d1", "s1", "g1", "a1" }, s.App.ProjectHandler.GetProject(second).TestSteps.OrderBy(t => t.Number).Select(t => s.ElementOf(t)));
                }
                finally
                {
                    types.Remove(second);
                    TestplanTypeHandler.Instance.ActiveType = first;
                }
            }
        }

        /// <summary>
        /// Holds one connected add-in with one drawing opened from a temporary file; its members
        /// decode steps and stamps the way the assertions need them.
        /// </summary>
        private sealed class Session : IDisposable
        {
            public readonly SldWorks Application = new SldWorks();
            public readonly SwAddin Addin = new SwAddin();
            public readonly AddInApplication App;
            public DrawingDoc Drawing;
            /// <summary>
            /// A fresh name for each session, so no two sessions share a drawing file.
            /// </summary>
            public readonly string File = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".swdrw");

            public Session(string drawing)
            {
                // The add-in reads files of its installation folder; the test runs a shadow copy of it, so they are put beside it.
                var installation = Path.GetDirectoryName(typeof(SwAddin).Assembly.Location);
                // Files are copied only when absent, so the first session seeds the folder and
                // later ones reuse it.
                foreach (var name in new[] { "Norverio.Common.dll", "DefaultCommonApplication.settings" })
                    if (!System.IO.File.Exists(Path.Combine(installation, name)))
                        System.IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(installation, name));
                // The add-in says that it runs unlicensed.
                Run(() => Addin.ConnectToSW(Application, 1), Dialog(f => f.Close()));
                // The AddInApplication property is non-public; reflection reaches it so tests can
                // use its handlers directly.
                App = (AddInApplication)typeof(SwAddin).GetProperty("AddInApplication", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(Addin);
                // Reset before opening, so settings another test left in the user files do not
                // change stamping here.
                Defaults();
                System.IO.File.WriteAllText(File, drawing);
                Drawing = (DrawingDoc)Application.OpenDoc(File);
            }

            /// <summary>
            /// These are the steps of the active type's project, so changing ActiveType changes
            /// what this returns.
            /// </summary>
            public List<TestStepBase> Steps => App.ProjectHandler.GetProject().TestSteps;
            /// <summary>
            /// Covers the contents of every view and of every sheet itself, where free stamps and
            /// block instances sit.
            /// </summary>
            public IEnumerable<Entity> Entities => Drawing.AllSheets.SelectMany(s => s.AllViews.SelectMany(v => v.Contents).Concat(s.Contents));
            /// <summary>
            /// Only instances whose block name starts with the stamp prefix count, which leaves the
            /// Logo instance out.
            /// </summary>
            public List<SketchBlockInstance> Stamps => Entities.OfType<SketchBlockInstance>().Where(i => i.BlockDefinition.GetName().StartsWith("VDA_Stamp_")).ToList();
            public Entity Find(string id) => Entities.FirstOrDefault(e => e.Id == id);
            /// <summary>
            /// Element ids are Base64 text; the tests compare the decoded UTF-8 text with the XML
            /// ids, and an empty id decodes to "".
            /// </summary>
            public string ElementOf(TestStepBase step) => System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(step.GetElementId()));
            /// <summary>
            /// Single throws when no step, or more than one, points at the element.
            /// </summary>
            public TestStepBase StepOf(string element) => Steps.Single(t => ElementOf(t) == element);
            /// <summary>
            /// Matches the stamp's persist reference, Base64-encoded, against the step's stamp id;
            /// returns null when no stamp matches.
            /// </summary>
            public SketchBlockInstance StampOf(TestStepBase step) => Stamps.SingleOrDefault(i => Convert.ToBase64String(Drawing.Extension.GetPersistReference3(i)) == step.GetStampId());
            /// <summary>
            /// The first attribute is taken to be the note that shows the number.
            /// </summary>
            public string Number(SketchBlockInstance stamp) => ((Note)stamp.GetAttributes()[0]).GetText();
            /// <summary>Where a stamp stands on the sheet (metres).</summary>
            public double[] SheetPoint(SketchBlockInstance stamp) => stamp.Owner.ToSheet(stamp.InstancePosition.ArrayData[0], stamp.InstancePosition.ArrayData[1]);
            /// <summary>A line's start and end point in its block.</summary>
            public double[] Values(SketchSegment line) => (double[])typeof(SketchSegment).GetField("Values", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(line);

            public void Dispose()
            {
                // It releases the application as a COM object, which the managed stand-in is not.
                Record.Exception(() => Addin.DisconnectFromSW());
                // Reset again, because these settings live in user files that outlast the session.
                Defaults();
                System.IO.File.Delete(File);
            }

            /// <summary>The settings the jobs read are kept in the user's settings files: every session starts and ends with their defaults.</summary>
            private void Defaults()
            {
                App.SettingsHandler.ActiveSheetOnly = false;
                App.SettingsHandler.RefreshStampData = false;
                App.SettingsHandler.MultiSelectAutoNumber = false;
            }
        }

        /// <summary>
        /// Forms already handed to a step. The set is never cleared, so a form is answered at most
        /// once across all tests.
        /// </summary>
        private static readonly HashSet<Form> Answered = new HashSet<Form>();
        /// <summary>Dialogs that no step expected and answers that failed.</summary>
        private static readonly List<string> Problems = new List<string>();

        /// <summary>
        /// Runs a command while a timer takes the steps in turn; a step acts once it can (a dialog is open, the mouse waits).
        /// A dialog that no step expects is closed, and the test fails with its texts.
        /// </summary>
        private static void Run(Action command, params Func<bool>[] steps)
        {
            // Steps run strictly in order: a step that returns false stays at the head and is
            // tried again on the next tick.
            var queue = new Queue<Func<bool>>(steps);
            Problems.Clear();
            // Used once the queue is empty: a dialog still open is recorded with its title and
            // control texts, then closed so the command can return.
            var closeUnexpected = Dialog(f => { Problems.Add(string.Join(" | ", new[] { f.Text }.Concat(Controls(f).Select(c => c.Text)))); f.Close(); });
            using (var timer = new Timer { Interval = 100 })
            {
                // When the queue is empty, closeUnexpected runs and "&& false" keeps the condition
                // false, so nothing is dequeued from the empty queue.
                timer.Tick += (s, e) => { if (queue.Count > 0 ? queue.Peek()() : closeUnexpected() && false) queue.Dequeue(); };
                timer.Start();
                // The command blocks in its modal loops, and the timer ticks on the same UI thread
                // inside them.
                command();
            }
            // Failed answers and unexpected dialogs fail first, then steps that were never
            // reached.
            Assert.Empty(Problems);
            Assert.Empty(queue);
        }

        /// <summary>A step that answers the dialog that is open.</summary>
        private static Func<bool> Dialog(Action<Form> answer) => () =>
        {
            // Takes the newest visible form not yet answered, so a dialog that is still closing is
            // not answered a second time.
            var form = System.Windows.Forms.Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible && !Answered.Contains(f));
            if (form == null) return false;
            Answered.Add(form);
            // Answered after the timer's tick: an answer may open the next dialog.
            form.BeginInvoke(new Action(() =>
            {
                try { answer(form); }
                catch (Exception e) { Problems.Add(e.ToString()); form.Close(); }
            }));
            // true tells Run to move on to the next step.
            return true;
        };

        /// <summary>
        /// Lets an action end a &amp;&amp; chain inside a step and always count as done.
        /// </summary>
        private static bool Do(Action action)
        {
            action();
            return true;
        }

        private sealed class Close : IEqualityComparer<double>
        {
            /// <summary>
            /// Two doubles count as equal when they differ by less than 1e-9.
            /// </summary>
            public bool Equals(double a, double b) => Math.Abs(a - b) < 1e-9;
            /// <summary>
            /// Every value hashes alike, so hashing never separates two values that Equals would
            /// take as close.
            /// </summary>
            public int GetHashCode(double value) => 0;
        }

        /// <summary>
        /// The button is found by name, or by its text without the &amp; mnemonic marker. It is
        /// clicked through Reach, so a covered button fails the test.
        /// </summary>
        private static void Click(Form form, string button) =>
            ((Button)SolidWorksSession.Reach(Controls(form).OfType<Button>().First(b => b.Name == button || b.Text.Replace("&", "") == button))).PerformClick();

        /// <summary>
        /// A depth-first list of all descendants, each control before its own children.
        /// </summary>
        private static IEnumerable<Control> Controls(Control parent) => parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Controls(c)));
    }
}
