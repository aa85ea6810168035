/*
 * Wraps one SolidWorks drawing annotation (a dimension, a surface finish symbol or a geometric
 * tolerance), or a free element with no SolidWorks object, and records its type, position,
 * persistent reference id and owning view. FromSwxObject picks the constructor from the object's
 * runtime type. Each constructor reads the annotation position and places a stamp beside it, using
 * offsets from the active testplan type's symbol definition. It then stores in Angle the direction
 * from the stamp to the annotation.
 */
using System;
using System.Linq;
using Talratra.Testplan.Common;
using Talratra.Testplan.Common.TestplanTypes;
using SolidWorks.Interop.sldworks;

namespace Talratra.Testplan.SolidWorks.Data
{
    public class DrawingElement
    {
        public EnumElementType ElementType { get; private set; }

        public object SolidWorksObject { get; private set; }

        public ModelDoc2 Document { get; private set; }

        /// <summary>
        /// Reference bytes from GetPersistReference3; null for elements built with the
        /// parameterless constructor.
        /// </summary>
        public byte[] PersistenceId { get; private set; }

        /// <summary>
        /// Base64 text of PersistenceId, or an empty string when there is no id, so callers never
        /// receive null.
        /// </summary>
        public string PersistenceIdString
        {
            get
            {
                if (PersistenceId == null)
                {
                    return "";
                }

                return Convert.ToBase64String(PersistenceId);
            }
        }

        public Point ElementPosition { get; private set; }

        /// <summary>
        /// Settable, but Angle is only computed in the constructors, so assigning a new
        /// StampPosition later leaves Angle unchanged.
        /// </summary>
        public Point StampPosition { get; set; }

        /// <summary>
        /// Stays null unless the annotation's OwnerType is 0.
        /// </summary>
        public View View { get; private set; }

        public bool Inspection { get; private set; }

        public int Angle { get; set; } = 0;

        /// <summary>
        /// returns angle to horizontal in degree
        /// 180° to the left, 0° to the right, 90° upward, 270° downward
        /// </summary>
        /// <param name="point1"></param>
        /// <param name="point2"></param>
        /// <returns></returns>
        public int CalculateAngle(Point point1, Point point2)
        {
            // Stays 0 when both points are equal, because no branch below matches that case.
            int returnValue = 0;
            // Math.Max of the two signed differences is the absolute difference, so both legs are
            // non-negative and atan yields 0 to 90 degrees, which the branches then move into the
            // right quadrant.
            double adjacentLine = Math.Max(point1.X - point2.X, point2.X - point1.X);
            double oppositeLine = Math.Max(point1.Y - point2.Y, point2.Y - point1.Y);

            // fourth quadrant
            if ((point1.X < point2.X) && (point1.Y > point2.Y))
            {
                returnValue = 360 - (int) HelperFunctions.ConvertToDeg(Math.Atan(oppositeLine / adjacentLine));
            }

            // first quadrant
            else if ((point1.X < point2.X) && (point1.Y < point2.Y))
            {
                returnValue = (int) HelperFunctions.ConvertToDeg(Math.Atan(oppositeLine / adjacentLine));
            }
            // third quadrant
            else if ((point1.X > point2.X) && (point1.Y > point2.Y))
            {
                returnValue = 180 + (int) HelperFunctions.ConvertToDeg(Math.Atan(oppositeLine / adjacentLine));
            }
            // second quadrant
            else if ((point1.X > point2.X) && (point1.Y < point2.Y))
            {
                returnValue = 180 - (int) HelperFunctions.ConvertToDeg(Math.Atan(oppositeLine / adjacentLine));
            }
            // edge conditions
            else if ((adjacentLine == 0) && (point1.Y > point2.Y))
            {
                returnValue = 270;
            }
            else if ((adjacentLine == 0) && (point1.Y < point2.Y))
            {
                returnValue = 90;
            }
            else if ((oppositeLine == 0) && (point1.X > point2.X))
            {
                returnValue = 180;
            }
            else if ((oppositeLine == 0) && (point1.X < point2.X))
            {
                returnValue = 0;
            }

            return returnValue;
        }

        public DrawingElement(
            Gtol gtol,
            int frameIndex,
            byte[] persistenceId,
            ModelDoc2 document,
            MathUtility mathUtility)
        {
            ElementType = EnumElementType.GeometricTolerance;
            SolidWorksObject = gtol;
            Document = document;

            Annotation gtolAnnotation = gtol.GetAnnotation();

            ElementPosition = new Point(gtolAnnotation.GetPosition());
            // Symbol offsets are divided by 1000, the inverse of the factor 1000 that
            // Point.ToPointD applies.
            var xOffset = TestplanTypeHandler.Instance.ActiveType.SymbolDefinition.OffsetX / 1000d;
            var yOffset = TestplanTypeHandler.Instance.ActiveType.SymbolDefinition.OffsetY / 1000d;

            // first .. frame (index=1)
            // second .. frame (index=2)
            StampPosition = new Point(
                ElementPosition.X - xOffset,
                ElementPosition.Y + (yOffset * frameIndex),
                0);
            // With the stamp left of and above the annotation, this falls in the fourth-quadrant
            // branch and gives an angle between 270 and 360.
            Angle = CalculateAngle(StampPosition, ElementPosition);
            // Only dimensions take their inspection flag from SolidWorks; tolerances and symbols
            // are always false.
            Inspection = false;
            PersistenceId = persistenceId;

            if (gtolAnnotation.OwnerType == 0)
            {
                View = gtolAnnotation.Owner as View;
            }
        }

        public DrawingElement(SFSymbol symbol, byte[] persistenceId, ModelDoc2 document, MathUtility mathUtility)
        {
            ElementType = EnumElementType.SurfaceSymbol;
            SolidWorksObject = symbol;
            Document = document;

            Annotation symbolAnnotation = symbol.GetAnnotation();

            ElementPosition = new Point(symbolAnnotation.GetPosition());

            var xOffset = TestplanTypeHandler.Instance.ActiveType.SymbolDefinition.OffsetX / 1000d;
            var yOffset = TestplanTypeHandler.Instance.ActiveType.SymbolDefinition.OffsetY / 1000d;

            // Same placement as a tolerance frame with frameIndex 1: one X offset to the left and
            // one Y offset up.
            StampPosition = new Point(ElementPosition.X - xOffset, ElementPosition.Y + yOffset, 0);

            Angle = CalculateAngle(StampPosition, ElementPosition);

            Inspection = false;

            PersistenceId = persistenceId;
            
            if (symbolAnnotation.OwnerType == 0)
            {
                View = symbolAnnotation.Owner as View;
            }
        }

        public DrawingElement(DisplayDimension dimension, byte[] persistenceId, ModelDoc2 document, MathUtility mathUtility)
        {
            // A chamfer dimension is recorded as a chamfer; every other type counts as a plain
            // dimension.
            if (dimension.Type2 == (int)global::SolidWorks.Interop.swconst.swDimensionType_e.swChamferDimension)
            {
                ElementType = EnumElementType.Chamfer;
            }
            else
            {
                ElementType = EnumElementType.Dimension;
            }

            SolidWorksObject = dimension;
            Document = document;
            
            // Index 0 selects the first Dimension, whose DimensionLineDirection is used below.
            Dimension swDim = dimension.GetDimension2(0);

            Annotation dimensionAnnotation = dimension.GetAnnotation();
            
            ElementPosition = new Point(dimensionAnnotation.GetPosition());

            // Get the text format for the dimension
            TextFormat myTextFormat = dimensionAnnotation.GetTextFormat(0);

            double charHeight = myTextFormat.CharHeight;

            double lineSpacing = myTextFormat.LineSpacing;
            
            // Twice the radius, scaled by 1/1000 like the other symbol offsets; Radius 2.5 gives
            // 0.005.
            double radius = TestplanTypeHandler.Instance.ActiveType.SymbolDefinition.Radius * 2d / 1000d;

            // The dimension line direction is carried through the dimension's definition
            // transform, so the checks below use the transformed vector.
            double[] arrowDirection = mathUtility.CreateVector((double[]) swDim.DimensionLineDirection.ArrayData).MultiplyTransform(dimension.GetDefinitionTransform()).ArrayData;
            
            // dimension line mostly horizontal
            if (arrowDirection[0] > Math.Sqrt(1.0 / 2.0))
            {
                StampPosition = new Point(ElementPosition.X - charHeight, ElementPosition.Y + charHeight + radius + lineSpacing, 0);
            }
            else
            {
                // dimension line mostly vertical
                if (arrowDirection[1] > Math.Sqrt(1.0 / 2.0))
                {
                    StampPosition = new Point(ElementPosition.X - charHeight - radius - lineSpacing, ElementPosition.Y + charHeight, 0);
                }
                else
                {
                    // For any other direction the stamp is moved diagonally, up and to the left,
                    // by half the character height plus the diameter and line spacing.
                    StampPosition = new Point(ElementPosition.X - (charHeight * 0.5d) - radius - lineSpacing, ElementPosition.Y + (charHeight * 0.5d) + radius + lineSpacing, 0);
                }
            }

            Angle = CalculateAngle(StampPosition, ElementPosition);
            
            Inspection = dimension.Inspection;
            
            PersistenceId = persistenceId;

            if (dimensionAnnotation.OwnerType == 0)
            {
                View = dimensionAnnotation.Owner as View;
            }
        }

        /// <summary>
        /// A free element has no SolidWorks object, document, view or id, and both positions
        /// default to (5, 5, 5).
        /// </summary>
        public DrawingElement()
        {
            ElementType = EnumElementType.Free;
            ElementPosition = new Point(5, 5, 5);
            StampPosition = new Point(5, 5, 5);
        }

        public static DrawingElement FromSwxObject(
            object swxObject,
            ModelDoc2 document,
            MathUtility mathUtility)
        {
            if (swxObject == null)
            {
                return null;
            }

            // The persistent reference is requested before the type checks, so it is also fetched
            // for objects that later return null.
            byte[] persistenceId = document.Extension.GetPersistReference3(swxObject);
            if (swxObject is DisplayDimension dimension)
            {
                return new DrawingElement(
                    dimension,
                    persistenceId,
                    document,
                    mathUtility
                );
            }

            if (swxObject is SFSymbol symbol)
            {
                return new DrawingElement(
                    symbol,
                    persistenceId,
                    document,
                    mathUtility
                );
            }

            // A tolerance reached through this factory always uses frame index 1.
            if (swxObject is Gtol gtol)
            {
                return new DrawingElement(
                    gtol,
                    1,
                    persistenceId,
                    document,
                    mathUtility
                );
            }

            // Any object that is not a dimension, surface finish symbol or geometric tolerance
            // yields null.
            return null;
        }
    }
}
