// Stand-in for the SolidWorks math objects (MathUtility, MathPoint, MathVector, MathTransform):
// points and vectors in three dimensions and rigid transforms (rotation about an axis, then shift).
using System;

namespace SolidWorks.Interop.sldworks
{
    public class MathUtility
    {
        public MathPoint CreatePoint(object arrayData) => new MathPoint((double[])arrayData);
        public MathVector CreateVector(object arrayData) => new MathVector((double[])arrayData);

        /// <summary>Rotation by angle (radians) about the axis through point along vector.</summary>
        public MathTransform CreateTransformRotateAxis(MathPoint point, MathVector vector, double angle)
        {
            double[] a = vector.Normalised(), p = point.ArrayData;
            double c = Math.Cos(angle), s = Math.Sin(angle), t = 1 - c;
            var r = new double[]
            {
                t * a[0] * a[0] + c, t * a[0] * a[1] - s * a[2], t * a[0] * a[2] + s * a[1],
                t * a[0] * a[1] + s * a[2], t * a[1] * a[1] + c, t * a[1] * a[2] - s * a[0],
                t * a[0] * a[2] - s * a[1], t * a[1] * a[2] + s * a[0], t * a[2] * a[2] + c
            };
            var rotated = MathTransform.Rotate(r, p);
            return new MathTransform(r, new[] { p[0] - rotated[0], p[1] - rotated[1], p[2] - rotated[2] });
        }
    }

    /// <summary>
    /// Holds only a three-by-three rotation and a shift, with no scale factor and no ArrayData,
    /// unlike the SolidWorks MathTransform, whose ArrayData gives sixteen doubles including the
    /// scale.
    /// </summary>
    public class MathTransform
    {
        internal readonly double[] Rotation;
        internal readonly double[] Translation;

        internal MathTransform(double[] rotation, double[] translation)
        {
            Rotation = rotation;
            Translation = translation;
        }

        internal static MathTransform Identity => new MathTransform(new double[] { 1, 0, 0, 0, 1, 0, 0, 0, 1 }, new double[3]);

        internal static double[] Rotate(double[] r, double[] v) => new[]
        {
            r[0] * v[0] + r[1] * v[1] + r[2] * v[2],
            r[3] * v[0] + r[4] * v[1] + r[5] * v[2],
            r[6] * v[0] + r[7] * v[1] + r[8] * v[2]
        };
    }

    public class MathPoint
    {
        public MathPoint(double[] data)
        {
            ArrayData = new[] { data[0], data[1], data.Length > 2 ? data[2] : 0 };
        }

        /// <summary>
        /// The coordinates are typed as a double array here, while SolidWorks types ArrayData as
        /// object.
        /// </summary>
        public double[] ArrayData { get; set; }

        public MathPoint Scale(double factor) => new MathPoint(new[] { ArrayData[0] * factor, ArrayData[1] * factor, ArrayData[2] * factor });
        public MathPoint AddVector(MathVector v) => new MathPoint(new[] { ArrayData[0] + v.ArrayData[0], ArrayData[1] + v.ArrayData[1], ArrayData[2] + v.ArrayData[2] });
        public MathPoint SubtractVector(MathVector v) => new MathPoint(new[] { ArrayData[0] - v.ArrayData[0], ArrayData[1] - v.ArrayData[1], ArrayData[2] - v.ArrayData[2] });

        public MathPoint MultiplyTransform(MathTransform t)
        {
            var r = MathTransform.Rotate(t.Rotation, ArrayData);
            return new MathPoint(new[] { r[0] + t.Translation[0], r[1] + t.Translation[1], r[2] + t.Translation[2] });
        }
    }

    public class MathVector
    {
        public MathVector(double[] data)
        {
            ArrayData = new[] { data[0], data[1], data.Length > 2 ? data[2] : 0 };
        }

        public double[] ArrayData { get; set; }

        /// <summary>A vector only turns; the shift of the transform does not apply to it.</summary>
        public MathVector MultiplyTransform(MathTransform t) => new MathVector(MathTransform.Rotate(t.Rotation, ArrayData));

        internal double[] Normalised()
        {
            var length = Math.Sqrt(ArrayData[0] * ArrayData[0] + ArrayData[1] * ArrayData[1] + ArrayData[2] * ArrayData[2]);
            return new[] { ArrayData[0] / length, ArrayData[1] / length, ArrayData[2] / length };
        }
    }
}
