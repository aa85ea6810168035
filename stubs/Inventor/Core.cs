// Stand-in for the Autodesk Inventor API: the base of every drawing object (values, children, attribute sets,
// XML storage), 1-based collections, transient geometry and objects.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;

[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("InventorHost")]

namespace Inventor
{
    /// <summary>Every object of the in-memory drawing: named values, child objects, attribute sets.</summary>
    public class InvObject
    {
        internal readonly Dictionary<string, string> P = new Dictionary<string, string>();
        internal readonly List<InvObject> Kids = new List<InvObject>();
        internal InvObject Owner;
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

        public virtual object Parent => Owner;
        public virtual ObjectTypeEnum Type => ObjectTypeEnum.kGenericObject;
        public AttributeSets AttributeSets => new AttributeSets(this);
        public Application Application => Doc?.App;
        internal Document Doc => this as Document ?? Owner?.Doc;

        public virtual void Delete()
        {
            var doc = Doc;
            doc?.RaiseDelete(this, EventTimingEnum.kBefore);
            Owner?.Kids.Remove(this);
            doc?.SelectSet.Remove(this);
            doc?.RaiseDelete(this, EventTimingEnum.kAfter);
            doc?.RaiseChange(CommandTypesEnum.kShapeEditCmdType);
        }

        internal string S(string k, string d = "") => P.TryGetValue(k, out var v) ? v : d;
        internal double D(string k, double d = 0) => P.TryGetValue(k, out var v) ? double.Parse(v, Inv) : d;
        internal int I(string k, int d = 0) => (int)D(k, d);
        internal bool B(string k) => S(k) == "true";
        internal void Set(string k, object v)
        {
            if (v == null) P.Remove(k);
            else P[k] = v is bool b ? (b ? "true" : "false") : Convert.ToString(v is Enum ? Convert.ToInt32(v) : v, Inv);
        }
        internal Point2d Pt(string k)
        {
            if (!P.TryGetValue(k, out var v)) return null;
            var a = v.Split(' ');
            return new Point2d(double.Parse(a[0], Inv), double.Parse(a[1], Inv));
        }
        internal void SetPt(string k, Point2d p) => Set(k, p == null ? null : p.X.ToString("R", Inv) + " " + p.Y.ToString("R", Inv));
        internal IEnumerable<T> Of<T>() => Kids.OfType<T>().ToList();
        internal T AddKid<T>(T kid) where T : InvObject { kid.Owner = this; Kids.Add(kid); return kid; }

        internal XElement ToXml() =>
            new XElement(GetType().Name, P.Select(p => new XAttribute(p.Key, p.Value)), Kids.Select(k => k.ToXml()));

        internal static InvObject FromXml(XElement e, InvObject owner)
        {
            var t = typeof(InvObject).Assembly.GetType("Inventor." + e.Name.LocalName)
                    ?? throw new FormatException("Unknown drawing element " + e.Name);
            var o = (InvObject)Activator.CreateInstance(t, true);
            o.Owner = owner;
            foreach (var a in e.Attributes()) o.P[a.Name.LocalName] = a.Value;
            foreach (var c in e.Elements()) o.Kids.Add(FromXml(c, o));
            return o;
        }
    }

    /// <summary>A 1-based collection over a list, by index or by name.</summary>
    public class Coll<T> : IEnumerable
    {
        internal readonly Func<IList<T>> Items;
        internal Coll(Func<IEnumerable<T>> items) { Items = () => items().ToList(); }
        public int Count => Items().Count;
        public T this[object index]
        {
            get
            {
                var l = Items();
                if (index is string name)
                {
                    foreach (var x in l)
                        if (string.Equals(NameOf(x), name, StringComparison.OrdinalIgnoreCase)) return x;
                    throw new ArgumentException("No item named " + name);
                }
                return l[Convert.ToInt32(index) - 1];
            }
        }
        static string NameOf(T x) => (x as InvObject)?.S("Name") ?? (x as ControlDefinition)?.InternalName ?? (x as NamedUi)?.InternalName;
        public IEnumerator GetEnumerator() => Items().GetEnumerator();
    }

    public class ObjectsEnumerator : Coll<object>
    {
        internal ObjectsEnumerator(IEnumerable<object> items) : base(() => items) { }
    }

    public class ObjectCollection : IEnumerable
    {
        internal readonly List<object> L = new List<object>();
        public int Count => L.Count;
        public object this[int index] => L[index - 1];
        public void Add(object item) => L.Add(item);
        public void Clear() => L.Clear();
        public IEnumerator GetEnumerator() => L.GetEnumerator();
    }

    /// <summary>A parameterized property (VB: x.Name(i), x.Value("key") = v).</summary>
    public class Indexed<TKey, TValue>
    {
        readonly Func<TKey, TValue> get; readonly Action<TKey, TValue> set;
        internal Indexed(Func<TKey, TValue> get, Action<TKey, TValue> set = null) { this.get = get; this.set = set; }
        public TValue this[TKey key] { get => get(key); set => set(key, value); }
    }

    public class NameValueMap
    {
        readonly List<KeyValuePair<string, object>> L = new List<KeyValuePair<string, object>>();
        public int Count => L.Count;
        public Indexed<int, string> Name => new Indexed<int, string>(i => L[i - 1].Key);
        public object this[object index] => index is string s ? L.First(p => p.Key == s).Value : L[Convert.ToInt32(index) - 1].Value;
        public Indexed<string, object> Value => new Indexed<string, object>(n => L.FirstOrDefault(p => p.Key == n).Value, Add);
        public void Add(string name, object value)
        {
            L.RemoveAll(p => p.Key == name);
            L.Add(new KeyValuePair<string, object>(name, value));
        }
    }

    public class Point2d
    {
        public Point2d(double x, double y) { X = x; Y = y; }
        public double X { get; set; }
        public double Y { get; set; }
        public double DistanceTo(Point2d p) => Math.Sqrt((X - p.X) * (X - p.X) + (Y - p.Y) * (Y - p.Y));
        public Point2d Copy() => new Point2d(X, Y);
    }

    public class Point
    {
        public Point(double x, double y, double z) { X = x; Y = y; Z = z; }
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
        public void GetPointData(ref double[] coords) { coords = new[] { X, Y, Z }; }
    }

    public class Box2d
    {
        public Point2d MinPoint { get; set; } = new Point2d(0, 0);
        public Point2d MaxPoint { get; set; } = new Point2d(0, 0);
        public void PutBoxData(ref double[] min, ref double[] max) { MinPoint = new Point2d(min[0], min[1]); MaxPoint = new Point2d(max[0], max[1]); }
        public bool Contains(Point2d p) => p.X >= MinPoint.X && p.X <= MaxPoint.X && p.Y >= MinPoint.Y && p.Y <= MaxPoint.Y;
        internal static Box2d Around(Point2d c, double w, double h) =>
            new Box2d { MinPoint = new Point2d(c.X - w / 2, c.Y - h / 2), MaxPoint = new Point2d(c.X + w / 2, c.Y + h / 2) };
    }

    public class LineSegment2d
    {
        public LineSegment2d(Point2d s, Point2d e) { StartPoint = s; EndPoint = e; }
        public Point2d StartPoint { get; set; }
        public Point2d EndPoint { get; set; }

        /// <summary>Points where this segment crosses a circular arc (or circle).</summary>
        public ObjectsEnumerator IntersectWithCurve(object curve, object tolerance)
        {
            var res = new List<object>();
            // Only an Arc2d is intersected here, and the tolerance argument is ignored, so any
            // other curve gives an empty result. Inventor's LineSegment2d also intersects other 2D
            // curve types, such as line segments.
            if (curve is Arc2d a)
            {
                double dx = EndPoint.X - StartPoint.X, dy = EndPoint.Y - StartPoint.Y;
                double fx = StartPoint.X - a.Center.X, fy = StartPoint.Y - a.Center.Y;
                double A = dx * dx + dy * dy, B = 2 * (fx * dx + fy * dy), C = fx * fx + fy * fy - a.Radius * a.Radius;
                double disc = B * B - 4 * A * C;
                if (A > 0 && disc >= 0)
                    foreach (var t in new[] { (-B - Math.Sqrt(disc)) / (2 * A), (-B + Math.Sqrt(disc)) / (2 * A) }.Distinct())
                    {
                        var p = new Point2d(StartPoint.X + t * dx, StartPoint.Y + t * dy);
                        if (t >= -1e-9 && t <= 1 + 1e-9 && a.OnArc(p)) res.Add(p);
                    }
            }
            return new ObjectsEnumerator(res);
        }
    }

    /// <summary>A circle or a counter-clockwise arc from StartAngle over SweepAngle (radians).</summary>
    public class Arc2d
    {
        public Point2d Center { get; set; }
        public double Radius { get; set; }
        public double StartAngle { get; set; }
        public double SweepAngle { get; set; } = 2 * Math.PI;
        internal bool OnArc(Point2d p)
        {
            var ang = Math.Atan2(p.Y - Center.Y, p.X - Center.X) - StartAngle;
            while (ang < 0) ang += 2 * Math.PI;
            return ang <= SweepAngle + 1e-9;
        }
    }

    public class Color
    {
        public byte Red { get; set; }
        public byte Green { get; set; }
        public byte Blue { get; set; }
        public double Opacity { get; set; } = 1;
        internal string Text => $"{Red} {Green} {Blue} {Opacity.ToString(CultureInfo.InvariantCulture)}";
        internal static Color Parse(string s)
        {
            if (string.IsNullOrEmpty(s)) return null;
            var a = s.Split(' ');
            return new Color { Red = byte.Parse(a[0]), Green = byte.Parse(a[1]), Blue = byte.Parse(a[2]), Opacity = double.Parse(a[3], CultureInfo.InvariantCulture) };
        }
    }

    public class TransientGeometry
    {
        public Point2d CreatePoint2d(double x = 0, double y = 0) => new Point2d(x, y);
        public Point CreatePoint(double x = 0, double y = 0, double z = 0) => new Point(x, y, z);
        public Box2d CreateBox2d() => new Box2d();
    }

    public class TransientObjects
    {
        /// <summary>
        /// The seed argument is ignored and the collection always starts empty. Inventor's
        /// CreateObjectCollection fills the new collection with the objects passed as the seed.
        /// </summary>
        public ObjectCollection CreateObjectCollection(object seed = null) => new ObjectCollection();
        public NameValueMap CreateNameValueMap() => new NameValueMap();
        public TranslationContext CreateTranslationContext() => new TranslationContext();
        public DataMedium CreateDataMedium() => new DataMedium();
        public Color CreateColor(byte red, byte green, byte blue, double opacity = 1) => new Color { Red = red, Green = green, Blue = blue, Opacity = opacity };
    }

    public class TranslationContext { public IOMechanismEnum Type { get; set; } }
    public class DataMedium { public string FileName { get; set; } }
}
