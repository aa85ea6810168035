/*
 * A mutable 3D point that round-trips through a culture-invariant "x;y;z" string and converts to a
 * 2D PointD scaled by 1000.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using Talratra.Testplan.Common;

namespace Talratra.Testplan.SolidWorks.Data
{
    public class Point
    {
        public Point() { }

        public Point(double x, double y, double z)
        {
            X = x;
            Y = y;
            Z = z;
        }

        /// <summary>
        /// Reads the first three elements, so the array needs at least three entries.
        /// </summary>
        public Point(double[] values)
        {
            X = values[0];
            Y = values[1];
            Z = values[2];
        }

        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }

        public double[] ToArray()
        {
            return new double[] { X, Y, Z };
        }

        /// <summary>
        /// Invariant culture keeps the decimal point a period, so FromString parses the text the
        /// same way under any locale.
        /// </summary>
        public override string ToString()
        {
            var result = new StringBuilder();
            result.Append(X.ToString(CultureInfo.InvariantCulture));
            result.Append(";");
            result.Append(Y.ToString(CultureInfo.InvariantCulture));
            result.Append(";");
            result.Append(Z.ToString(CultureInfo.InvariantCulture));

            return result.ToString();
        }
        
        public PointD ToPointD()
        {
            // Drops Z and multiplies X and Y by 1000, the inverse of the /1000 offsets in
            // DrawingElement.
            return new PointD(X * 1000, Y * 1000);
        }
        public static Point FromString(string value)
        {
            if (string.IsNullOrEmpty(value))
            {
                return null;
            }
            // Empty segments are discarded, so "1;;2;3" still yields three values, while "1;2" or
            // "1;2;3;4" returns null.
            List<string> values = value.Split(';').Where(e => !string.IsNullOrEmpty(e)).ToList();
            
            if (values.Count != 3)
            {
                return null;
            }

            // Any value that fails to parse makes the whole result null, not a partly filled
            // point.
            if (!double.TryParse(values[0], NumberStyles.Any, CultureInfo.InvariantCulture, out double x))
            {
                return null;
            }
            if (!double.TryParse(values[1], NumberStyles.Any, CultureInfo.InvariantCulture, out double y))
            {
                return null;
            }
            if (!double.TryParse(values[2], NumberStyles.Any, CultureInfo.InvariantCulture, out double z))
            {
                return null;
            }

            return new Point(x, y, z);
        }
    }
}
