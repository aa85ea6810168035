/*
 * Places numbered stamp blocks for test steps on the active drawing and keeps them matched to the
 * project's test step list, which the add-in's project handler holds. Numbering starts in the
 * InsertStamp overloads. They either take the next free number or ask through the edit dialog,
 * then pass the element and step to the placing overload. That overload maps the point into view
 * space, reuses or builds a named block definition, and stores the new instance's persist
 * reference as the step's stamp id, which DeleteAll, RefreshStamp and IncrementStampNumbers later
 * use to find the block again. A stamp process brackets a run of inserts: StartStampProcess arms
 * the shared StampProcessInfo, the inserts read and update it, and EndStampProcess resets it.
 */
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.Common.TestStep.UI;
using Talratra.Testplan.Common.TestplanTypes;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Talratra.Testplan.SolidWorks.Data
{
    using SolidWorks = global::SolidWorks;

    public class StampHandler
    {
        #region Constructor

        /// <summary>
        /// The settings handler for test plan types is looked up by its name constant and cast, so
        /// a handler of another type registered under that name fails here at construction.
        /// </summary>
        public StampHandler(AddInApplication addinApplication, SolidWorks.Interop.sldworks.ISldWorks sldWorksApplication)
        {
            _addinApplication = addinApplication;
            _sldWorksApplication = sldWorksApplication;
            _testPlanTypeSettings = (Common.TestplanTypes.Settings.SettingsHandler)addinApplication.SettingsHandler.GetCustomSettingsHandlerByName(Common.TestplanTypes.Settings.SettingsHandler.SETTINGSHANDLER_NAME);
        }

        #endregion

        #region Private properties and fields

        private AddInApplication _addinApplication;
        private SolidWorks.Interop.sldworks.ISldWorks _sldWorksApplication;
        private Common.TestplanTypes.Settings.SettingsHandler _testPlanTypeSettings;
        
        /// <summary>
        /// Shared state of the current stamp process: whether one is active, whether the number
        /// dialog should still be shown, and the last number, multi value and insert choice taken
        /// from the dialog. StartStampProcess and EndStampProcess both call Reset on it.
        /// </summary>
        private StampProcessInfo _stampProcessInfo = new StampProcessInfo();

        #endregion

        #region Stamp process

        /// <summary>
        /// Active is set after Reset, so every process starts from cleared values with only Active
        /// switched on.
        /// </summary>
        public void StartStampProcess()
        {
            _stampProcessInfo.Reset();
            _stampProcessInfo.Active = true;
        }

        /// <summary>
        /// After this, InsertStamp takes the dialog path unless autoNumbering is passed, and
        /// cancelling the dialog no longer throws.
        /// </summary>
        public void EndStampProcess()
        {
            _stampProcessInfo.Reset();
        }

        #endregion

        #region Stamp handling

        /// <summary>
        /// Keeps the caller's autoNumbering choice and leaves the step type open.
        /// </summary>
        public void InsertStamp(DrawingElement element, bool autoNumbering)
        {
            // Undefined marks that no test step type was given.
            InsertStamp(element, autoNumbering, EnumTestStepType.Undefined);
        }

        /// <summary>
        /// Without a flag, the dialog path is taken unless a stamp process has switched the dialog
        /// off.
        /// </summary>
        public void InsertStamp(DrawingElement element)
        {
            InsertStamp(element, false);
        }

        /// <summary>
        /// Chooses the number for a new step and then places its stamp; elements that the project
        /// handler already reports as marked in the active document are left alone.
        /// </summary>
        public void InsertStamp(DrawingElement element, bool autoNumbering, EnumTestStepType testStepType)
        {
            if (_addinApplication.ProjectHandler.IsMarked(element, _sldWorksApplication.ActiveDoc))
            {
                return;
            }

            var project = _addinApplication.ProjectHandler.GetProject();

            // number
            TestStepBase testStep;
            // The 1-based index of the current sheet; with ActiveSheetOnly set it is passed on to
            // pick the next number, otherwise -1 is passed.
            var page = GetPageNumber();
            // The silent path runs when the caller asks for auto numbering, or when a stamp
            // process is active and an earlier dialog in it chose multi-select auto numbering,
            // which leaves ShowNumberDialog false.
            if ((_stampProcessInfo.Active && !_stampProcessInfo.ShowNumberDialog) || autoNumbering)
            {
                var number = project.GetNextTestStepNumber(_addinApplication.SettingsHandler.ActiveSheetOnly ? page : -1);
                testStep = _addinApplication.ProjectHandler.CreateTestStep(element, number, element.Angle, page, testStepType);
                // IncrementStampNumbers relabels the later stamps before this one is placed; a
                // false result only records the number in the process state.
                if (_addinApplication.ProjectHandler.AddTestStep(testStep))
                {
                    IncrementStampNumbers(testStep.Number);
                }
                else
                {
                    _stampProcessInfo.LastNumber = testStep.Number;
                }
                InsertStamp(element, testStep);
            }
            else
            {
                var number = project.GetNextTestStepNumber(_addinApplication.SettingsHandler.ActiveSheetOnly ? page : -1);
                testStep = _addinApplication.ProjectHandler.CreateTestStep(element, number, element.Angle, page, testStepType);

                // DisplayAutoNumberMessage is on only inside a stamp process, where the
                // multi-select choice affects the following inserts.
                var teststepEditsetting = new TestStepEditSettings()
                {
                    ShowRefreshButton = true,
                    DisplayAutoNumberMessage = _stampProcessInfo.Active,
                    DisplayInsertMessage = true,
                    MultiSelectAutoNumberActive = _addinApplication.SettingsHandler.MultiSelectAutoNumber,
                    ActiveSheetOnly = _addinApplication.SettingsHandler.ActiveSheetOnly
                };
                var frmEditTestStep = new frmEditTestStep(teststepEditsetting, _addinApplication.SettingsHandler.FormSettings);
                frmEditTestStep.DisplayData(
                    testStep,
                    testStep,
                    true,
                    project,
                    project.TestSteps,
                    TestplanTypeHandler.Instance.ActiveType.SymbolDefinition,
                    _testPlanTypeSettings.Symbols
                    );

                // Only an OK result adds the step and places the stamp; the dialog may have
                // changed testStep, so the increment and the placement use testStep.Number as it
                // stands after the dialog.
                if (frmEditTestStep.ShowDialog() == DialogResult.OK)
                {
                    if (_addinApplication.ProjectHandler.AddTestStep(testStep))
                    {
                        IncrementStampNumbers(testStep.Number);
                    }
                    InsertStamp(element, testStep);

                    // The user's multi-select choice is written back to the settings, where it
                    // feeds MultiSelectAutoNumberActive of the next dialog.
                    _addinApplication.SettingsHandler.MultiSelectAutoNumber = frmEditTestStep.MultiSelectAutoNumber;

                    // Within a process, choosing multi-select auto numbering turns the dialog off
                    // for the rest of the process, so the next insert takes the silent path;
                    // Insert and ShowInsertDialog record whether the dialog's insert option was
                    // used.
                    if (_stampProcessInfo.Active)
                    {
                        _stampProcessInfo.ShowNumberDialog = !_addinApplication.SettingsHandler.MultiSelectAutoNumber;
                        _stampProcessInfo.LastNumber = testStep.Number;
                        _stampProcessInfo.MultiValue = testStep.MultiValue;
                        _stampProcessInfo.Insert = frmEditTestStep.Inserted;
                        _stampProcessInfo.ShowInsertDialog = !frmEditTestStep.Inserted;
                    }
                }
                else
                {
                    // Cancelling inside a stamp process aborts the whole process through an
                    // exception that propagates to the caller; outside a process a cancel just
                    // leaves the element without a stamp.
                    if (_stampProcessInfo.Active)
                    {
                        throw new CancelStampProcessException();
                    }
                }
            }
        }

        /// <summary>
        /// Removes every stamp block of the current project from the active document and then
        /// empties the project's test step list; it returns at once when the active document is not
        /// a ModelDoc2.
        /// </summary>
        public void DeleteAll()
        {
            var model = _sldWorksApplication.ActiveDoc as SolidWorks.Interop.sldworks.ModelDoc2;
            if (model == null) return;
            var swSketchManager = model.SketchManager;
            var project = _addinApplication.ProjectHandler.GetProject();
            var deleted = new List<SolidWorks.Interop.sldworks.SketchBlockInstance>();
            // A block instance belongs to the project when the Base64 text of its persist
            // reference equals some test step's stamp id; definitions without instances are
            // skipped.
            if (swSketchManager.GetSketchBlockDefinitionCount() > 0)
            {
                foreach (var blockDefinition in (swSketchManager.GetSketchBlockDefinitions() as System.Collections.IEnumerable))
                {
                    if (blockDefinition is SolidWorks.Interop.sldworks.SketchBlockDefinition upblockDefinition)
                    {
                        if (upblockDefinition.GetInstanceCount() == 0)
                        {
                            continue;
                        }
                        foreach (var instance in (upblockDefinition.GetInstances() as System.Collections.IEnumerable))
                        {
                            if (instance is SolidWorks.Interop.sldworks.SketchBlockInstance upinstance)
                            {
                                if (project.TestSteps.Any(t => t.GetStampId() == Convert.ToBase64String((byte[])model.Extension.GetPersistReference3(upinstance))))
                                {
                                    deleted.Add(upinstance);
                                }
                            }
                        }
                    }
                }
            }
            // Deletion starts only after the scan, so the definitions and instance lists are not
            // changed while they are being walked; each instance is selected alone and deleted
            // through EditDelete.
            deleted.ForEach(i =>
                {
                    model.ClearSelection2(true);
                    i.Select(true, null);
                    model.EditDelete();
                });
            var swDrawing = model as SolidWorks.Interop.sldworks.DrawingDoc;
            var currentSheet = swDrawing.GetCurrentSheet() as SolidWorks.Interop.sldworks.Sheet;

            // Every sheet is activated and each view on it activated in turn; afterwards the sheet
            // that was current before is activated again.
            foreach (var sheetname in swDrawing.GetSheetNames() as System.Collections.IEnumerable)
            {
                var name = (string)sheetname;
                swDrawing.ActivateSheet(name);
                var view = swDrawing.GetFirstView() as SolidWorks.Interop.sldworks.View;
                while (view != null)
                {
                    swDrawing.ActivateView(view.GetName2());
                    view = view.GetNextView() as SolidWorks.Interop.sldworks.View;
                }
            }

            if (currentSheet != null)
            {
                swDrawing.ActivateSheet(currentSheet.GetName());
            }
            // The step list is cleared as a whole, including steps whose stamp was not found in
            // the document, and the project is saved.
            project.TestSteps.Clear();
            _addinApplication.ProjectHandler.SaveProject(project);

        }

        /// <summary>
        /// Places one stamp block for testStep at element.StampPosition and records the new
        /// instance in the step. The point is first mapped into the space of the target view or
        /// sheet. A block definition for the symbol style and arrow angle is then reused or built,
        /// and an instance is inserted carrying the step number as its NUMBER attribute.
        /// </summary>
        public void InsertStamp(DrawingElement element, TestStepBase testStep)
        {
            var model = _sldWorksApplication.ActiveDoc as SolidWorks.Interop.sldworks.ModelDoc2;
            var swDrawing = model as SolidWorks.Interop.sldworks.DrawingDoc;
            var swMathUtility = _sldWorksApplication.IGetMathUtility() as SolidWorks.Interop.sldworks.MathUtility;
            var sheet = swDrawing.GetCurrentSheet() as SolidWorks.Interop.sldworks.Sheet;
            // Ratio of the third and fourth sheet property values, used as the sheet scale; for 1
            // and 2 it is 0.5, so a point outside any view is divided by 0.5 below, which doubles
            // it.
            var sheetscale = (double)sheet.GetProperties2()[2] / (double)sheet.GetProperties2()[3];
            var swStampPosition = swMathUtility.CreatePoint(element.StampPosition.ToArray()) as SolidWorks.Interop.sldworks.MathPoint;

            double angle = 0;

            if (element.View != null)
            {
                // For a broken view whose first break line has BreakSketchBlocks set, the view is
                // unbroken and redrawn, then the point is passed back through every break line;
                // other broken views and unbroken views use the plain view mapping.
                if (element.View.IsBroken())
                {
                    var breakLines = element.View.GetBreakLines() as object[];
                    if (breakLines != null && breakLines.Length > 0)
                    {
                        var firstbrkline = breakLines[0] as SolidWorks.Interop.sldworks.IBreakLine;
                        if (firstbrkline.BreakSketchBlocks == true)
                        {
                            swDrawing.UnBreakView();
                            model.GraphicsRedraw2();
                            swStampPosition = CalculatePointInBrokenView(element, swMathUtility, swStampPosition, breakLines);
                        }
                        else
                            swStampPosition = CalculatePointInView(element, swMathUtility, swStampPosition);

                    }
                }
                else
                {
                    swStampPosition = CalculatePointInView(element, swMathUtility, swStampPosition);
                }

                // The insertion angle is the negated view angle; with no view, or a view angle of
                // zero, it stays 0.
                if (element.View.Angle != 0)
                {
                    angle = -element.View.Angle;
                }
            }
            else
            {
                swStampPosition = swStampPosition.Scale(1 / sheetscale);
            }


            // The step's own stamp style takes precedence over the active type's symbol
            // definition; black is used only when neither exists.
            var symbolDefinition = testStep.StampStyle == null ? TestplanTypeHandler.Instance.ActiveType.SymbolDefinition : testStep.StampStyle;
            var color = Color.Black;
            if (symbolDefinition != null)
                color = symbolDefinition.Color;

            // The active type's layer is created in the symbol colour when missing, otherwise
            // recoloured and made visible, so each placement brings the layer to the current
            // style's colour.
            var layername = TestplanTypeHandler.Instance.ActiveType.Layer;
            var swLayerManager = (SolidWorks.Interop.sldworks.LayerMgr)model.GetLayerManager();
            var layer = (SolidWorks.Interop.sldworks.Layer)swLayerManager.GetLayer(layername);
            if (layer == null)
            {
                swLayerManager.AddLayer(layername, "Talratra.Testplan.SolidWorks", ColorTranslator.ToOle(color), 0, 0);
            }
            else
            {
                layer.Color = ColorTranslator.ToOle(color);
                layer.Visible = true;
            }


            var swsele = model.SelectionManager as SolidWorks.Interop.sldworks.SelectionMgr;
            var swSketchManager = model.SketchManager as SolidWorks.Interop.sldworks.SketchManager;

            // Only arrow symbols depend on the element angle, so all arrowless stamps of one style
            // share the definition whose name ends in "_0", while arrow stamps get one definition
            // per angle, for example ending in "_45" when element.Angle is 45.
            double rAngle = 0;
            if (symbolDefinition.CreateArrow)
            {
                rAngle = element.Angle;
            }

            var symbolname = "VDA_Stamp_" + TestplanTypeHandler.Instance.ActiveType.FullKey + symbolDefinition.Id + "_" + rAngle;

            // A definition already renamed to this name is found by selecting it as a
            // SUBSKETCHDEF; when the selection succeeds, the definition is read from the selected
            // feature.
            var blockDefFound = model.Extension.SelectByID2(symbolname, "SUBSKETCHDEF", 0, 0, 0, false, 0, null, 0);
            if (blockDefFound)
            {

                var swFeat = swsele.GetSelectedObject6(1, 0) as SolidWorks.Interop.sldworks.Feature;
                var swBlockDef = swFeat.GetSpecificFeature2() as SolidWorks.Interop.sldworks.SketchBlockDefinition;

                // An empty name activates the sheet itself when the element has no view, so the
                // instance is inserted either into the element's view or onto the sheet.
                swDrawing.ActivateView(element.View == null ? "" : element.View.Name);

                //Insert
                var swBlockInst = swSketchManager.InsertSketchBlockInstance(swBlockDef, swStampPosition, 1, angle) as SolidWorks.Interop.sldworks.SketchBlockInstance;
                // NUMBER is the tag the definition's note received when it was built; the first
                // attribute note of the instance is then set read-only.
                swBlockInst.SetAttributeValue("NUMBER", testStep.Number.ToString());
                swBlockInst.Layer = layername;
                var attribute = swBlockInst.GetAttributes()[0] as SolidWorks.Interop.sldworks.Note;
                attribute.ReadOnly = true;
                // The persist reference of the new instance becomes the step's stamp id; the
                // reference point is set only when the step has none yet, which keeps the first
                // element position for the drift check in RefreshStamp.
                testStep.SetStampId(model.Extension.GetPersistReference3(swBlockInst) as byte[]);
                if (testStep.GetReferencePoint() == null)
                {
                    testStep.SetReferencePoint(element.StampPosition);
                }
            }
            else
            {

                swDrawing.ActivateView(""); //Symbol is created in sheet DragData so the drawings edit view must be the right one
                // SetAddToDB(true) adds the sketch entities directly to the document without
                // snapping or inference; it is switched off again once the block is made.
                model.SetAddToDB(true);

                var segs = new SolidWorks.Interop.sldworks.SketchSegment[4];
                // Triangle to Octagon build a regular polygon with 3 to 8 corners, and every other
                // symbol type falls through to a circle; the radius is divided by 1000, so 5
                // becomes 0.005.
                switch (symbolDefinition.SymbolType.SymbolType)
                {
                    case Common.TestplanTypes.Settings.EnumSymbolType.Triangle: segs = CreatePolygon(3, symbolDefinition.Radius / 1000, swSketchManager, swsele, model); break;
                    case Common.TestplanTypes.Settings.EnumSymbolType.Square: segs = CreatePolygon(4, symbolDefinition.Radius / 1000, swSketchManager, swsele, model); break;
                    case Common.TestplanTypes.Settings.EnumSymbolType.Pentagon: segs = CreatePolygon(5, symbolDefinition.Radius / 1000, swSketchManager, swsele, model); break;
                    case Common.TestplanTypes.Settings.EnumSymbolType.Hexgon: segs = CreatePolygon(6, symbolDefinition.Radius / 1000, swSketchManager, swsele, model); break;
                    case Common.TestplanTypes.Settings.EnumSymbolType.Heptagon: segs = CreatePolygon(7, symbolDefinition.Radius / 1000, swSketchManager, swsele, model); break;
                    case Common.TestplanTypes.Settings.EnumSymbolType.Octagon: segs = CreatePolygon(8, symbolDefinition.Radius / 1000, swSketchManager, swsele, model); break;
                    default:
                        segs = CreateCircle(symbolDefinition, rAngle, swSketchManager);
                        break;
                }

                // The first segment replaces the selection and the rest are appended, so the block
                // below is made from all of them together with the note.
                var first = true;
                var swSeleData = swsele.CreateSelectData();
                foreach (var seg in segs)
                {
                    blockDefFound = seg.Select4(!first, swSeleData);
                    first = false;
                }

                // Text height is FontSize divided by 1000 and multiplied by the sheet scale, so 3
                // on a 0.5 sheet gives 0.0015; the tag NUMBER makes the note the attribute that
                // SetAttributeValue fills for each instance.
                var swNote = swDrawing.CreateText2("123", 0, 0.0014 * sheetscale, 0, symbolDefinition.FontSize / 1000 * sheetscale, 0) as SolidWorks.Interop.sldworks.Note;
                var textformat = swNote.GetTextFormat() as SolidWorks.Interop.sldworks.TextFormat;
                textformat.LineSpacing = 0.001 * sheetscale;
                swNote.SetBalloon(0, 1);
                swNote.SetTextFormat(0, textformat);
                swNote.TagName = "NUMBER";
                swNote.SetTextJustification((int)SolidWorks.Interop.swconst.swTextJustification_e.swTextJustification_Center);
                swNote.Visible = true;
                blockDefFound = swNote.GetAnnotation().Select3(true, swSeleData);

                // The selected segments and the note become a block definition, and its feature,
                // read from the selection, is renamed to symbolname so the lookup above finds it
                // on later placements.
                var swBlockDef = swSketchManager.MakeSketchBlockFromSelected(null) as SolidWorks.Interop.sldworks.SketchBlockDefinition;

                var feature = swsele.GetSelectedObject6(1, 0) as SolidWorks.Interop.sldworks.Feature;
                if (feature != null) feature.Name = symbolname;

                model.SetAddToDB(false);

                model.EditRebuild3();

                // The instances that exist for the new definition at this point are deleted, and
                // for each one an instance is inserted at the mapped position and angle in the
                // target view, with the same attribute, layer and stamp id steps as the reuse
                // branch plus an explicitly visible note.
                foreach (var inst in swBlockDef.GetInstances() as System.Collections.IEnumerable)
                {
                    var swBlockInst = inst as SolidWorks.Interop.sldworks.SketchBlockInstance;
                    //delete the old sketchblock
                    model.Extension.SelectByID2(swBlockInst.Name, "", 0, 0, 0, false, 0, null, 0);
                    model.Extension.DeleteSelection2(0);

                    swDrawing.ActivateView(element.View == null ? "" : element.View.Name);

                    //Insert
                    swBlockInst = swSketchManager.InsertSketchBlockInstance(swBlockDef, swStampPosition, 1, angle) as SolidWorks.Interop.sldworks.SketchBlockInstance;
                    swBlockInst.SetAttributeValue("NUMBER", testStep.Number.ToString());
                    swBlockInst.Layer = layername;
                    var attribute = swBlockInst.GetAttributes()[0] as SolidWorks.Interop.sldworks.Note;
                    attribute.Visible = true;
                    attribute.ReadOnly = true;
                    testStep.SetStampId(model.Extension.GetPersistReference3(swBlockInst) as byte[]);
                    if (testStep.GetReferencePoint() == null)
                    {
                        testStep.SetReferencePoint(element.StampPosition);
                    }
                }
            }

            // The step is saved with its new stamp id and reference point in both branches, then
            // the document is redrawn.
            _addinApplication.ProjectHandler.SaveTestStep(testStep);
            model.GraphicsRedraw2();
        }

        /// <summary>
        /// Maps a sheet point into view space: subtract the view position, divide by the view
        /// scale, then rotate about the z axis by the negated view angle. With the view at (0.10,
        /// 0.08), scale 0.5 and no rotation, the point (0.15, 0.10) becomes (0.05, 0.02) and then
        /// (0.10, 0.04).
        /// </summary>
        private SolidWorks.Interop.sldworks.MathPoint CalculatePointInView(DrawingElement element, SolidWorks.Interop.sldworks.MathUtility mathUtility, SolidWorks.Interop.sldworks.MathPoint stampPosition)
        {
            var vp = new double[3] { element.View.Position[0], element.View.Position[1], 0 };
            var vector = mathUtility.CreateVector(vp) as SolidWorks.Interop.sldworks.MathVector;
            stampPosition = stampPosition.SubtractVector(vector);

            stampPosition = stampPosition.Scale(1 / element.View.ScaleDecimal);

            if (element.View.Angle != 0)
            {
                var transfRotate = mathUtility.CreateTransformRotateAxis(
                    mathUtility.CreatePoint(new double[3] { 0, 0, 0 }),
                    mathUtility.CreateVector(new double[3] { 0, 0, 1 }),
                    -element.View.Angle);
                stampPosition = stampPosition.MultiplyTransform(transfRotate);
            }
            return stampPosition;
        }

        /// <summary>
        /// The same mapping as CalculatePointInView for a broken view, with the break lines undone
        /// between subtracting the view position and scaling; the point is copied into a fresh
        /// MathPoint first, and only its x and y pass through the break lines.
        /// </summary>
        private SolidWorks.Interop.sldworks.MathPoint CalculatePointInBrokenView(DrawingElement element, SolidWorks.Interop.sldworks.MathUtility mathUtility, SolidWorks.Interop.sldworks.MathPoint stampPosition, object[] breakLines)
        {
            // Each line's StartStep and EndStep add up the Diff values of all earlier lines of the
            // same orientation, and LinePositionStep is the shifted start plus the magnitude of
            // the line's own Diff.
            var horiBreakLines = new List<BreakLine>();
            var vertBreakLines = new List<BreakLine>();
            if (breakLines != null)
            {
                foreach (SolidWorks.Interop.sldworks.IBreakLine l in breakLines)
                {
                    if (l != null)
                    {
                        var breakline = new BreakLine
                        {
                            SWBreakLine = l,
                            Horizontal = l.Orientation == (int)SolidWorks.Interop.swconst.swBreakLineOrientation_e.swBreakLineHorizontal,
                            Start = l.GetPosition(0),
                            End = l.GetPosition(1),
                            Gap = element.View.BreakLineGap,
                        };
                        breakline.StartStep = breakline.Start;
                        breakline.EndStep = breakline.End;

                        if (breakline.Horizontal)
                        {
                            foreach (var line in horiBreakLines)
                            {
                                breakline.StartStep += line.Diff;
                                breakline.EndStep += line.Diff;
                            }

                            breakline.LinePositionStep = breakline.StartStep + Math.Abs(breakline.Diff);

                            horiBreakLines.Add(breakline);
                        }
                        else
                        {
                            foreach (var line in vertBreakLines)
                            {
                                breakline.StartStep += line.Diff;
                                breakline.EndStep += line.Diff;
                            }

                            breakline.LinePositionStep = breakline.StartStep + Math.Abs(breakline.Diff);

                            vertBreakLines.Add(breakline);
                        }



                    }
                }
            }
            // Reversing the lists makes the inverse transforms run from the last break line back
            // to the first, the opposite of the accumulation order.
            horiBreakLines.Reverse();
            vertBreakLines.Reverse();

            double[] vp = new double[3] { element.View.Position[0], element.View.Position[1], 0 };
            var vector = mathUtility.CreateVector(vp) as SolidWorks.Interop.sldworks.MathVector;

            // Debug.WriteLine output appears only in builds with DEBUG defined and prints
            // positions through HelperFunctions.DumpArrayinMM.
            Debug.WriteLine("Stamp position: " + HelperFunctions.DumpArrayinMM((double[])stampPosition.ArrayData));
            Debug.WriteLine("View position: " + HelperFunctions.DumpArrayinMM((double[])vector.ArrayData));

            stampPosition = mathUtility.CreatePoint(stampPosition.ArrayData) as SolidWorks.Interop.sldworks.MathPoint;

            stampPosition = stampPosition.SubtractVector(vector);

            Debug.WriteLine("Stamp position normalized: " + HelperFunctions.DumpArrayinMM((double[])stampPosition.ArrayData));

            // not a 2d array but just a vector!
            var testpoint = new double[3] { stampPosition.ArrayData[0], stampPosition.ArrayData[1], 0 };

            // Horizontal break lines act on the y value and vertical ones on the x value.
            foreach (BreakLine line in horiBreakLines)
            {
                Debug.WriteLine("HLine: " + line.ToString());
                testpoint[1] = line.InversTransform(testpoint[1]);
            }
            foreach (BreakLine line in vertBreakLines)
            {
                Debug.WriteLine("VLine: " + line.ToString());
                testpoint[0] = line.InversTransform(testpoint[0]);
            }
            stampPosition = mathUtility.CreatePoint(testpoint) as SolidWorks.Interop.sldworks.MathPoint;

            Debug.WriteLine("Result stamp position (view coordinates/view rotation): " + HelperFunctions.DumpArrayinMM((double[])stampPosition.ArrayData));


            // Scaling and rotation after the break lines are the same as in the plain view
            // mapping.
            stampPosition = stampPosition.Scale(1 / element.View.ScaleDecimal);

            Debug.WriteLine("Result stamp position (model coordinates/view rotation): " + HelperFunctions.DumpArrayinMM((double[])stampPosition.ArrayData));

            if (element.View.Angle != 0)
            {
                var transfRotate = mathUtility.CreateTransformRotateAxis(
                    mathUtility.CreatePoint(new double[3] { 0, 0, 0 }),
                    mathUtility.CreateVector(new double[3] { 0, 0, 1 }),
                    -element.View.Angle);
                stampPosition = stampPosition.MultiplyTransform(transfRotate);
            }

            Debug.WriteLine("Result stamp position (model coordinates/model rotation): " + HelperFunctions.DumpArrayinMM((double[])stampPosition.ArrayData));

            return stampPosition;
        }

        /// <summary>
        /// Moves the step numbered oldNumber to newNumber by first raising every step at newNumber
        /// or above by one, then giving the moved step newNumber; only the project is saved and no
        /// stamp labels change. With steps 1 to 5 and step 5 moved to 2, steps 2 to 5 become 3 to
        /// 6, and the former 5 is then set to 2.
        /// </summary>
        public void UpdateStampNumber(int oldNumber, int newNumber)
        {
            var testplanType = TestplanTypeHandler.Instance.ActiveType;
            var project = _addinApplication.ProjectHandler.GetProject();
            var ts = project.TestSteps.FirstOrDefault(t => t.Number == oldNumber);
            foreach (var t in project.TestSteps.Where(t => t.Number >= newNumber))
            {
                t.Number += 1;
            }

            ts.Number = newNumber;
            _addinApplication.ProjectHandler.SaveProject(project);         
        }

        /// <summary>
        /// Rebuilds one stamp from its test step: the step is found through the block's persist
        /// reference, its element is looked up again, a new stamp is inserted and the old block is
        /// deleted. A null instance or a block with no matching step is ignored.
        /// </summary>
        public void RefreshStamp(SolidWorks.Interop.sldworks.SketchBlockInstance blockInstance, int number, int angle, bool updateTestStepData)
        {
            if (blockInstance == null)
                return;

            var action = 0;
            var model = _sldWorksApplication.ActiveDoc as SolidWorks.Interop.sldworks.ModelDoc2;
            var swMathUtility = _sldWorksApplication.IGetMathUtility() as SolidWorks.Interop.sldworks.MathUtility;
            var typeHandler = TestplanTypeHandler.Instance;
            var project = _addinApplication.ProjectHandler.GetProject();

            var persistreferenz = model.Extension.GetPersistReference3(blockInstance) as byte[];
            var ts = project.TestSteps.FirstOrDefault(t => t.GetStampId() == Convert.ToBase64String(persistreferenz));
            if (ts == null)
            {
                return;
            }
            //Activate page for stamp
            ActivatePage(ts.Page);

            //get stamps element
            object DrawingObject;
            int swError;
            DrawingObject = model.Extension.GetObjectByPersistReference3(Convert.FromBase64String(ts.GetElementId()), out swError);
            // When the element id is null or empty, the passed angle is used and the step data is
            // not rebuilt.
            var isTableOrNote = string.IsNullOrEmpty(ts.GetElementId());

            var blockPosition = blockInstance.InstancePosition;
            // The stored stamp position is divided by 1000, so an X of 120 gives 0.12.
            var position = new Point(ts.StampPosition.X / 1000, ts.StampPosition.Y / 1000, 0);

            var tmpElement = new DrawingElement();
            if (DrawingObject != null)
            {
                // create new Drawingelement
                tmpElement = DrawingElement.FromSwxObject(DrawingObject, model, swMathUtility);

                //checks if the referencepoint has been changed
                {
                    var referencePoint = ts.GetReferencePoint();

                    // If the element's current point differs from the stored reference point by
                    // more than 0.001 in X or Y, the stamp moves by the same offset and the new
                    // point becomes the reference. With reference (0.100, 0.050) and the element
                    // now at (0.110, 0.050), the stamp moves 0.010 in X.
                    if (Math.Abs(referencePoint.X - tmpElement.StampPosition.X) > 0.001 || Math.Abs(referencePoint.Y - tmpElement.StampPosition.Y) > 0.001)
                    {
                        //if so, adjust the stamp position with its old deviation 
                        position.X += tmpElement.StampPosition.X - referencePoint.X;
                        position.Y += tmpElement.StampPosition.Y - referencePoint.Y;
                        ts.SetReferencePoint(tmpElement.StampPosition);
                        _addinApplication.ProjectHandler.SaveTestStep(ts);
                    }
                }
            }
            if (tmpElement == null)
                return;

            // When no element was found, tmpElement is the new DrawingElement created above,
            // carrying only this position and the angle set next.
            tmpElement.StampPosition = position;

            // A step flagged OverwriteStampAngle, or one without an element id, takes the passed
            // angle; otherwise the angle is recalculated from the stamp position towards the
            // element position.
            if (ts.OverwriteStampAngle || isTableOrNote)
            {
                tmpElement.Angle = angle;
            }
            else
            {
                tmpElement.Angle = tmpElement.CalculateAngle(tmpElement.StampPosition, tmpElement.ElementPosition);
            }

            // With updateTestStepData, the step data is rebuilt from the element with the same
            // number, page and type, copied in through Update and saved.
            if (updateTestStepData && !isTableOrNote)
            {
                var refreshedTestStep = _addinApplication.ProjectHandler.CreateTestStep(tmpElement, ts.Number, tmpElement.Angle, ts.Page, ts.TestStepType);
                ts.Update(refreshedTestStep);
                _addinApplication.ProjectHandler.SaveTestStep(ts);
            }

            // The new stamp is placed before the old one is deleted; InsertStamp replaces the
            // step's stamp id, so once the old instance is gone the step refers to the new block.
            InsertStamp(tmpElement, ts);

            //delete old stamp
            model.ClearSelection2(true);
            blockInstance.Select(true, null);
            model.EditDelete();

            model.GraphicsRedraw2();
        }

        #endregion

        #region Private methods

        /// <summary>
        /// AddTestStep has moved the steps from this number on up by one; their stamps show the
        /// new numbers.
        /// </summary>
        private void IncrementStampNumbers(int number)
        {
            var model = _sldWorksApplication.ActiveDoc as SolidWorks.Interop.sldworks.ModelDoc2;
            // Only steps with a stamp id are looked up; a stamp id that no longer resolves to a
            // block instance is skipped.
            foreach (var t in _addinApplication.ProjectHandler.GetProject().TestSteps.Where(t => t.Number > number && t.GetStampId() != ""))
            {
                var stamp = model.Extension.GetObjectByPersistReference3(Convert.FromBase64String(t.GetStampId()), out int error) as SolidWorks.Interop.sldworks.SketchBlockInstance;
                stamp?.SetAttributeValue("NUMBER", t.Number.ToString());
            }
        }

        /// <summary>
        /// Draws a closed regular polygon with its corners on a circle of the given radius around
        /// the sketch origin, then rotates the sides by 270 degrees about the z axis. Corner i sits
        /// at i times 360/corners degrees, worked out per quadrant; with 4 corners the points are
        /// (r,0), (0,r), (-r,0) and (0,-r).
        /// </summary>
        private SolidWorks.Interop.sldworks.SketchSegment[] CreatePolygon(int corners, double radius, SolidWorks.Interop.sldworks.SketchManager sketchManager, SolidWorks.Interop.sldworks.SelectionMgr selectionManager, SolidWorks.Interop.sldworks.ModelDoc2 modelDoc)
        {
            var segments = new List<SolidWorks.Interop.sldworks.SketchSegment>();
            var points = new List<Point>();
            var angle = 360.0 / corners;
            for (var i = 0; i < corners; i++)
            {
                var side = i * angle;
                Point point = null;

                if (side == 0)
                {
                    point = new Point(radius, 0, 0);
                }
                else if (side > 0 && side < 90)
                {
                    point = new Point(Math.Cos(HelperFunctions.ConvertToRad(side)) * radius, Math.Sin(HelperFunctions.ConvertToRad(side)) * radius, 0);
                }
                else if (side == 90)
                {
                    point = new Point(0, radius, 0);
                }
                else if (side > 90 && side < 180)
                {
                    point = new Point(-Math.Cos(HelperFunctions.ConvertToRad(180 - side)) * radius, Math.Sin(HelperFunctions.ConvertToRad(180 - side)) * radius, 0);
                }
                else if (side == 180)
                {
                    point = new Point(-radius, 0, 0);
                }
                else if (side > 180 && side < 270)
                {
                    point = new Point(-Math.Cos(HelperFunctions.ConvertToRad(side - 180)) * radius, -Math.Sin(HelperFunctions.ConvertToRad(side - 180)) * radius, 0);
                }
                else if (side == 270)
                {
                    point = new Point(0, -radius, 0);
                }
                else if (side > 270 && side < 360)
                {
                    point = new Point(Math.Cos(HelperFunctions.ConvertToRad(360 - side)) * radius, -Math.Sin(HelperFunctions.ConvertToRad(360 - side)) * radius, 0);
                }
                if (point != null)
                {
                    points.Add(point);
                }
            }

            // Repeating the first corner makes the loop below draw the closing side, so the number
            // of lines equals the number of corners.
            points.Add(points.FirstOrDefault());

            for (var i = 0; i < points.Count - 1; i++)
            {
                var start = points[i];
                var end = points[i + 1];
                segments.Add(sketchManager.CreateLine(start.X, start.Y, start.Z, end.X, end.Y, end.Z));
            }

            var first = true;
            var swSeleData = selectionManager.CreateSelectData();
            foreach (var seg in segments)
            {
                seg.Select4(!first, swSeleData);
                first = false;
            }

            // RotateOrCopy acts on the current selection, which is why the sides are selected
            // first; it rotates about the z axis through the origin, with the angle converted to
            // radians.
            modelDoc.Extension.RotateOrCopy(false, 1, true, 0, 0, 0, 0, 0, 1, HelperFunctions.ConvertToRad(270.0));

            return segments.ToArray();
        }

        /// <summary>
        /// Draws a circle of the symbol radius at the origin and, when CreateArrow is set, an arrow
        /// whose tip points at angle degrees measured clockwise from the x axis. The two base
        /// points lie on the circle at plus and minus 60 degrees and the tip at twice the radius.
        /// For radius 4 and angle 0 the base points are (0.002, ±0.003464) and the tip is (0.008,
        /// 0).
        /// </summary>
        private SolidWorks.Interop.sldworks.SketchSegment[] CreateCircle(Common.TestplanTypes.SymbolDefinition symbolDefinition, double angle, SolidWorks.Interop.sldworks.SketchManager sketchManager)
        {
            var segments = new List<SolidWorks.Interop.sldworks.SketchSegment>();

            segments.Add(sketchManager.CreateCircleByRadius(0, 0, 0, symbolDefinition.Radius / 1000));

            if (symbolDefinition.CreateArrow)
            {
                var angleToRad = HelperFunctions.ConvertToRad(angle);

                var x = symbolDefinition.Radius / 2 / 1000;
                var y = symbolDefinition.Radius / 2 * Math.Sqrt(3) / 1000;

                var left = new Point
                {
                    X = x * Math.Cos(angleToRad) + y * Math.Sin(angleToRad),
                    Y = -x * Math.Sin(angleToRad) + y * Math.Cos(angleToRad),
                    Z = 0
                };

                x = symbolDefinition.Radius / 2 / 1000;
                y = -(symbolDefinition.Radius / 2) * Math.Sqrt(3) / 1000;

                var right = new Point
                {
                    X = x * Math.Cos(angleToRad) + y * Math.Sin(angleToRad),
                    Y = -x * Math.Sin(angleToRad) + y * Math.Cos(angleToRad),
                    Z = 0
                };

                x = symbolDefinition.Radius * 2 / 1000;
                y = 0;

                var arrowTip = new Point
                {
                    X = x * Math.Cos(angleToRad),
                    Y = -x * Math.Sin(angleToRad),
                    Z = 0
                };

                segments.Add(sketchManager.CreateLine(left.X, left.Y, left.Z, arrowTip.X, arrowTip.Y, arrowTip.Z));
                segments.Add(sketchManager.CreateLine(right.X, right.Y, right.Z, arrowTip.X, arrowTip.Y, arrowTip.Z));
                // An arc about the origin joins the two base points, with -1 passed as its
                // direction argument.
                segments.Add(sketchManager.CreateArc(0, 0, 0, left.X, left.Y, left.Z, right.X, right.Y, right.Z, -1));
            }
            return segments.ToArray();
        }
        #endregion


        /// <summary>
        /// pagenumber is 1-based, as GetPageNumber returns it; a number above the sheet count
        /// leaves the current sheet active.
        /// </summary>
        private void ActivatePage(int pagenumber)
        {

            var model = _sldWorksApplication.ActiveDoc as SolidWorks.Interop.sldworks.ModelDoc2;
            var swDrawingDoc = model as SolidWorks.Interop.sldworks.DrawingDoc;
            var sheetnames = swDrawingDoc.GetSheetCount();
            if (sheetnames < pagenumber)
                return;
            var sheetName = swDrawingDoc.GetSheetNames()[pagenumber - 1];

            swDrawingDoc.ActivateSheet(sheetName);
        }

        /// <summary>
        /// Returns the 1-based position of the current sheet in the sheet name list, for example 2
        /// when it is the second name, or -1 when no name matches.
        /// </summary>
        public int GetPageNumber()
        {
            var result = -1;

            var model = _sldWorksApplication.ActiveDoc as SolidWorks.Interop.sldworks.ModelDoc2;
            var swDrawingDoc = model as SolidWorks.Interop.sldworks.DrawingDoc;
            var currentSheet = swDrawingDoc.GetCurrentSheet() as SolidWorks.Interop.sldworks.Sheet;


            var sheetCount = swDrawingDoc.GetSheetCount();
            for (var k = 1; k <= sheetCount; k++)
            {
                var sheetName = swDrawingDoc.GetSheetNames()[k - 1];
                if (sheetName.Equals(currentSheet.GetName()))
                {
                    result = k;
                    break;
                }
            }
            return result;
        }
    }
}
