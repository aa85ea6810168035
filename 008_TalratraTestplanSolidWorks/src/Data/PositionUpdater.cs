/*
 * Reads the positions of stamp sketch blocks in a SolidWorks drawing back into each test step's
 * StampPosition. UpdateAllStampPositions goes through the project of every testplan type, calls
 * UpdateStampPosition for each test step, and saves a project only when at least one of its steps
 * reported an update. UpdateStampPosition finds the stamp and its linked element from Base64
 * persist references and then picks one of three mappings. A plain view gets rotation, scale and
 * the view offset; a broken view whose break lines cut sketch blocks also gets a break-line
 * adjustment; with no linked view the sheet scale is applied. The result is stored in millimetres.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Xml.Serialization;
using Talratra.Testplan.Common;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Units;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

namespace Talratra.Testplan.SolidWorks.Data
{
    /// <summary>
    /// Holds no state: every member is static and receives the SolidWorks objects it needs as
    /// parameters.
    /// </summary>
    public class PositionUpdater
    {
        public static void UpdateAllStampPositions(ModelDoc2 document, AddInApplication addinApplication, SldWorks swxApplication)
        {
            foreach (var testplanType in TestplanTypeHandler.Instance.GetAll())
            {
                // The flag is reset for each testplan type, so every project is saved at most once
                // per pass.
                bool saveProject = false;
                var project = addinApplication.ProjectHandler.GetProject(testplanType);
                foreach (var testStep in project.TestSteps)
                {
                    // The non-short-circuiting |= makes sure UpdateStampPosition still runs for
                    // the steps after the first one that returns true.
                    saveProject |= UpdateStampPosition(testStep, document, addinApplication, swxApplication);
                }
                if (saveProject)
                {
                    addinApplication.ProjectHandler.SaveProject(project, testplanType);
                }
            }
        }

        public static bool UpdateStampPosition(Talratra.Testplan.Common.TestStep.TestStepBase testStep, ModelDoc2 document, AddInApplication addinApplication, SldWorks swxApplication)
        {
            var mathUtility =  (MathUtility) swxApplication.GetMathUtility();
            int error;
            // A stamp that cannot be resolved returns false, leaving the step untouched and not
            // counting toward a save. Text that is not valid Base64 makes Convert.FromBase64String
            // throw a FormatException, which is not caught here.
            SketchBlockInstance stamp = document.Extension.GetObjectByPersistReference3(Convert.FromBase64String(testStep.GetStampId()), out error);
            if (stamp == null)
            {
                return false;
            }
            // An element that fails to resolve is tolerated: drawingElement stays null and the
            // sheet-scale branch below is used instead.
            object element = document.Extension.GetObjectByPersistReference3(Convert.FromBase64String(testStep.GetElementId()), out error);
            DrawingElement drawingElement = null;
            if (element != null)
            {
                drawingElement = DrawingElement.FromSwxObject(element, document, mathUtility);
            }

            // InstancePosition is in metres, which the factor of 1000 at the end turns into
            // millimetres. Each branch below replaces this value, except a broken view with no
            // break lines, which keeps it as it is.
            MathPoint stampPosition = stamp.InstancePosition;
            if (drawingElement != null && drawingElement.View != null)
            {
                // Only the BreakSketchBlocks setting of the first break line decides which mapping
                // is used for the whole view.
                if (drawingElement.View.IsBroken())
                {
                    object[] breakLines = drawingElement.View.GetBreakLines();
                    if (breakLines != null && breakLines.Length > 0)
                    {
                        var firstbreakLine = (breakLines[0] as IBreakLine);
                        if (firstbreakLine.BreakSketchBlocks)
                        {
                            document.GraphicsRedraw2();
                            // The full list of break lines is passed on, so every line adjusts the
                            // point, not just the first.
                            stampPosition = InversCalculatePointInBrokenView(drawingElement, mathUtility, stampPosition, breakLines);
                        }
                        else
                            stampPosition = InversCalculatePointInView(drawingElement, mathUtility, stampPosition);
                    }
                }
                else
                {
                    stampPosition = InversCalculatePointInView(drawingElement, mathUtility, stampPosition);
                }              
            }
            else
            {                
                DrawingDoc drawing = document as DrawingDoc;
                Sheet sheet = drawing.GetCurrentSheet() as Sheet;
                // The position is scaled by the sheet scale, the ratio of sheet property 2 to sheet
                // property 3, undoing InsertStamp. With values 1 and 2, a stamp at 0.2 m becomes 0.1 m.
                double scale = ((double) sheet.GetProperties2()[2])/((double) sheet.GetProperties2()[3]);
                stampPosition = stampPosition.Scale(scale);
            }
            // For example, 0.1 m becomes 100. The method returns true whenever the stamp resolves,
            // even if the position did not change, so that project will be saved.
            testStep.StampPosition = new PointD(stampPosition.ArrayData[0] * 1000, stampPosition.ArrayData[1] * 1000);
            return true;
        }

        /// <summary>
        /// The stamp point is rotated about the sheet origin by the view angle, multiplied by
        /// ScaleDecimal, and then offset by the view Position. For example, (0.01, 0.02) with angle
        /// 0, scale 2 and the view at (0.1, 0.1) gives (0.12, 0.14).
        /// </summary>
        private static MathPoint InversCalculatePointInView(DrawingElement element, MathUtility mathUtility, MathPoint stampPosition)
        {
            double[] viewPosition = new double[3];
            viewPosition[0] = element.View.Position[0];
            viewPosition[1] = element.View.Position[1];
            // Z is forced to 0, so only the X and Y of the view position take part.
            viewPosition[2] = 0;

            MathPoint vertexPoint = mathUtility.CreatePoint(viewPosition);
            MathVector diff;
            if (element.View.Angle != 0.0)
            {
                // correct drawing rotations
                MathTransform rotationTransform = mathUtility.CreateTransformRotateAxis(mathUtility.CreatePoint(new double[3]), mathUtility.CreateVector(new double[] { 0, 0, 1 }), element.View.Angle);
                stampPosition = stampPosition.MultiplyTransform(rotationTransform);
            }

            // apply scale
            stampPosition = stampPosition.Scale(element.View.ScaleDecimal);

            // The scaled point is turned into a vector so that it can be added to the view origin
            // point.
            diff = mathUtility.CreateVector(stampPosition.ArrayData);
            return vertexPoint.AddVector(diff);
        }

        /// <summary>
        /// Applies the same rotation and scale as InversCalculatePointInView, then passes each
        /// coordinate through the break lines before adding the view origin.
        /// </summary>
        private static MathPoint InversCalculatePointInBrokenView(DrawingElement element, MathUtility mathUtility, MathPoint stampPosition, object[] breakLines)
        {
            var hLines = new List<BreakLine>();
            var vLines = new List<BreakLine>();
            if (breakLines != null)
            {
                foreach (IBreakLine bl in breakLines)
                {
                    if (bl != null)
                    {
                        // Every line uses the same gap, the view's BreakLineGap. Start and End
                        // come from GetPosition(0) and GetPosition(1).
                        var breakLine = new BreakLine
                        {
                            SWBreakLine = bl,
                            Horizontal = (bl.Orientation == (int)swBreakLineOrientation_e.swBreakLineHorizontal),
                            Start = bl.GetPosition(0),
                            End = bl.GetPosition(1),
                            Gap = element.View.BreakLineGap
                        };
                        // The step positions start at the raw positions and are then shifted by
                        // the Diff of each earlier line of the same orientation. Because this
                        // follows the order of the breakLines array, that order affects the
                        // result.
                        breakLine.StartStep = breakLine.Start;
                        breakLine.EndStep = breakLine.End;
                        if (breakLine.Horizontal)
                        {
                            foreach (var brk in hLines)
                            {
                                breakLine.StartStep = breakLine.StartStep + brk.Diff;
                                breakLine.EndStep = breakLine.EndStep + brk.Diff;
                            }
                            // LinePositionStep is the shifted start plus the magnitude of this
                            // line's own Diff.
                            breakLine.LinePositionStep = breakLine.StartStep + Math.Abs(breakLine.Diff);
                            hLines.Add(breakLine);
                        }
                        else
                        {
                            foreach (var brk in vLines)
                            {
                                breakLine.StartStep = breakLine.StartStep + brk.Diff;
                                breakLine.EndStep = breakLine.EndStep + brk.Diff;
                            }
                            breakLine.LinePositionStep = breakLine.StartStep + Math.Abs(breakLine.Diff);
                            vLines.Add(breakLine);
                        }
                    }
                }
            }

            if (element.View.Angle != 0.0)
            {
                // correct drawing rotations
                MathTransform rotationTransform = mathUtility.CreateTransformRotateAxis(mathUtility.CreatePoint(new double[3]), mathUtility.CreateVector(new double[] { 0, 0, 1 }), element.View.Angle);
                stampPosition = stampPosition.MultiplyTransform(rotationTransform);
            }

            // apply scale
            stampPosition = stampPosition.Scale(element.View.ScaleDecimal);

            double[] localPosition = new double[3];
            localPosition[0] = stampPosition.ArrayData[0];
            localPosition[1] = stampPosition.ArrayData[1];
            localPosition[2] = 0;

            // Horizontal lines adjust Y and vertical lines adjust X. Each Transform receives the
            // value returned by the one before it, in the order the lines were added.
            foreach (var brk in hLines)
            {
                Debug.WriteLine("HLine: " + brk.ToString());
                localPosition[1] = brk.Transform(localPosition[1]);
            }
            foreach (var brk in vLines)
            {
                Debug.WriteLine("VLine: " + brk.ToString());
                localPosition[0] = brk.Transform(localPosition[0]);
            }
            // The break-adjusted local point is rebuilt with Z set to 0 before the view origin is
            // added.
            stampPosition = mathUtility.CreatePoint(localPosition);

            double[] viewPosition = new double[3];
            viewPosition[0] = element.View.Position[0];
            viewPosition[1] = element.View.Position[1];
            viewPosition[2] = 0;

            MathPoint vertexPoint = mathUtility.CreatePoint(viewPosition);

            MathVector diff = mathUtility.CreateVector(stampPosition.ArrayData);
            return stampPosition = vertexPoint.AddVector(diff);
        }
    }
}
