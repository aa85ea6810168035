namespace Talratra.Testplan.Common
{
    /// <summary>
    /// A mutable 2D point with double coordinates and no unit attached.
    /// </summary>
    public class PointD
    {
        /// <summary>
        ///     Initializes a point with its coordinates
        /// </summary>
        public PointD(double x, double y)
        {
            X = x;
            Y = y;
        }

        /// <summary>
        ///     The xvalue of the point.
        /// </summary>
        public double X { get; set; }

        /// <summary>
        ///     The yvalue of the point.
        /// </summary>
        public double Y { get; set; }
    }
}
