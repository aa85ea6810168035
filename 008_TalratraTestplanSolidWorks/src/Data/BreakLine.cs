using System.Globalization;
using SolidWorks.Interop.sldworks;

namespace Talratra.Testplan.SolidWorks.Data
{
    /// <summary>
    /// One break of a broken view, in view coordinates on the sheet: the region from Start to End is
    /// cut out and shown as a gap of Gap. StartStep and EndStep are Start and End moved by the breaks
    /// before this one, so points are mapped break by break.
    /// </summary>
    public class BreakLine
    {
        public IBreakLine SWBreakLine { get; set; }

        /// <summary>
        /// A horizontal break moves Y, a vertical one moves X.
        /// </summary>
        public bool Horizontal { get; set; }

        public double Start { get; set; }

        public double End { get; set; }

        public double Gap { get; set; }

        public double StartStep { get; set; }

        public double EndStep { get; set; }

        public double LinePositionStep { get; set; }

        /// <summary>
        /// How far everything beyond the break moves: the gap less the cut region.
        /// </summary>
        public double Diff
        {
            get { return Gap - (End - Start); }
        }

        /// <summary>
        /// From the unbroken view to the broken one: beyond the break a point moves by Diff, inside
        /// the cut region it is squeezed into the gap.
        /// </summary>
        public double Transform(double value)
        {
            if (value <= StartStep)
            {
                return value;
            }

            if (value >= EndStep)
            {
                return value + Diff;
            }

            return StartStep + (value - StartStep) * Gap / (EndStep - StartStep);
        }

        /// <summary>
        /// From the broken view back to the unbroken one; the inverse of Transform.
        /// </summary>
        public double InversTransform(double value)
        {
            if (value <= StartStep)
            {
                return value;
            }

            if (value >= StartStep + Gap)
            {
                return value - Diff;
            }

            return StartStep + (value - StartStep) * (EndStep - StartStep) / Gap;
        }

        public override string ToString()
        {
            return string.Format(CultureInfo.InvariantCulture, "{0} {1:0.####} - {2:0.####} (gap {3:0.####})", Horizontal ? "horizontal" : "vertical", StartStep, EndStep, Gap);
        }
    }
}
