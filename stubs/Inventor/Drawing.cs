// Stand-in for the Autodesk Inventor API: the in-memory drawing (documents, sheets, views, dimensions, notes,
// feature control frames, surface symbols, sketched symbols, tables, layers, styles, properties, attributes).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Inventor
{
    public class Document : InvObject
    {
        internal Application App;
        SelectSet selectSet;
        DocumentEvents events;
        public virtual DocumentTypeEnum DocumentType => DocumentTypeEnum.kUnknownDocumentObject;
        public string FullFileName { get => S("FullFileName"); internal set => Set("FullFileName", value); }
        public string FullDocumentName => FullFileName;
        public string DisplayName => System.IO.Path.GetFileName(FullFileName);
        public PropertySets PropertySets => new PropertySets(this);
        public SelectSet SelectSet => selectSet ?? (selectSet = new SelectSet(this));
        public UnitsOfMeasure UnitsOfMeasure => App?.UnitsOfMeasure ?? new UnitsOfMeasure();
        public DocumentEvents DocumentEvents => events ?? (events = new DocumentEvents());
        /// <summary>
        /// This stub does nothing here. Inventor's Document.Update recomputes the document.
        /// </summary>
        public void Update() { }
        public void Save() => DrawingFile.Save(this, FullFileName);
        public void SaveAs(string fileName, bool saveCopyAs)
        {
            DrawingFile.Save(this, fileName);
            if (!saveCopyAs) FullFileName = fileName;
        }

        internal void RaiseDelete(object entity, EventTimingEnum timing) => DocumentEvents.RaiseDelete(entity, timing);
        internal void RaiseChange(CommandTypesEnum reasons, NameValueMap context = null) => DocumentEvents.RaiseChange(reasons, context);
    }

    public class PartDocument : Document
    {
        public override DocumentTypeEnum DocumentType => DocumentTypeEnum.kPartDocumentObject;
    }

    public class DrawingDocument : Document
    {
        public override DocumentTypeEnum DocumentType => DocumentTypeEnum.kDrawingDocumentObject;
        public override ObjectTypeEnum Type => ObjectTypeEnum.kDrawingDocumentObject;
        public Coll<Sheet> Sheets => new Coll<Sheet>(Of<Sheet>);
        public Sheet ActiveSheet
        {
            get => Of<Sheet>().ElementAtOrDefault(I("ActiveSheet")) ?? Of<Sheet>().FirstOrDefault();
            internal set => Set("ActiveSheet", Of<Sheet>().ToList().IndexOf(value));
        }
        public Coll<Document> ReferencedDocuments => new Coll<Document>(Of<Document>);
        public SketchedSymbolDefinitions SketchedSymbolDefinitions => new SketchedSymbolDefinitions(this);
        public StylesManager StylesManager => new StylesManager(this);
        public BrowserPanes BrowserPanes => new BrowserPanes(this);
        /// <summary>
        /// This stub only calls SaveAs, so the file is written the same way as any other save.
        /// Inventor's SaveAsInventorDWG writes an Inventor DWG file.
        /// </summary>
        public void SaveAsInventorDWG(string fileName, bool saveCopyAs) => SaveAs(fileName, saveCopyAs);
    }

    public class PropertySets : Coll<PropertySet>
    {
        internal PropertySets(Document d) : base(d.Of<PropertySet>) { }
        public new PropertySet this[object index] =>
            index is string s ? Items().FirstOrDefault(p => p.InternalName == s || p.Name == s) ?? throw new ArgumentException(s) : base[index];
    }

    public class PropertySet : InvObject
    {
        public string Name => S("Name");
        public string InternalName => S("InternalName");
        public int Count => Kids.Count;
        public Property this[object index] =>
            index is string s ? Of<Property>().FirstOrDefault(p => p.Name == s) ?? throw new ArgumentException(s) : (Property)Kids[Convert.ToInt32(index) - 1];
        public Property Add(object value, string name) { var p = AddKid(new Property()); p.Set("Name", name); p.Value = value; return p; }
        public IEnumerator GetEnumerator() => Of<Property>().GetEnumerator();
    }

    public class Property : InvObject
    {
        public string Name => S("Name");
        public object Value
        {
            get => S("Kind") == "Double" ? D("Value") : (object)S("Value");
            set { Set("Kind", value is double ? "Double" : null); Set("Value", value); }
        }
    }

    public class Sheet : InvObject
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kSheetObject;
        public string Name => S("Name");
        public double Width => D("Width", 42);
        public double Height => D("Height", 29.7);
        public void Activate() { if (Owner is DrawingDocument d) d.ActiveSheet = this; }
        public Coll<DrawingView> DrawingViews => new Coll<DrawingView>(Of<DrawingView>);
        public DrawingDimensions DrawingDimensions => new DrawingDimensions(this);
        public DrawingNotes DrawingNotes => new DrawingNotes(this);
        public FeatureControlFrames FeatureControlFrames => new FeatureControlFrames(this);
        public SurfaceTextureSymbols SurfaceTextureSymbols => new SurfaceTextureSymbols(this);
        public Coll<DrawingSketch> Sketches => new Coll<DrawingSketch>(Of<DrawingSketch>);
        public SketchedSymbols SketchedSymbols => new SketchedSymbols(this);
        public CustomTables CustomTables => new CustomTables(this);

        /// <summary>
        /// Only a Point2d intent is kept, and any other intent becomes null. Inventor also accepts
        /// a point-intent enumeration value or a curve parameter as the intent.
        /// </summary>
        public GeometryIntent CreateGeometryIntent(object geometry, object intent = null) =>
            new GeometryIntent(geometry, intent as Point2d);

        /// <summary>Objects whose place lies within a millimetre of the point: view curves first, then annotations.</summary>
        public ObjectsEnumerator FindUsingPoint(Point2d point, bool visibleObjectsOnly = true, double proximity = 0.1)
        {
            // visibleObjectsOnly is ignored, so hidden and suppressed content is matched as well.
            // Inventor's FindUsingPoint honours that flag.
            var hits = new List<object>();
            foreach (var v in Of<DrawingView>())
                foreach (var c in v.Of<DrawingCurve>())
                    if (c.DistanceTo(point) <= proximity) hits.Add(c.Segment);
            foreach (var o in Kids.OfType<IPlaced>())
                if (o.Place != null && o.Place.DistanceTo(point) <= proximity) hits.Add(o);
            return new ObjectsEnumerator(hits);
        }
    }

    internal interface IPlaced { Point2d Place { get; } }

    public class DrawingView : InvObject
    {
        public override ObjectTypeEnum Type => (ObjectTypeEnum)Enum.Parse(typeof(ObjectTypeEnum), "k" + S("Kind", "DrawingView") + "Object");
        public string Name => S("Name");
        public Point2d Position { get => Pt("Position"); set => SetPt("Position", value); }
        public Point2d Center => Position;
        public double Width => D("Width");
        public double Height => D("Height");
        public double Left => Position.X - Width / 2;
        public double Top => Position.Y + Height / 2;
        public double Scale { get => D("Scale", 1); set => Set("Scale", value); }
        public bool Suppressed { get => B("Suppressed"); set => Set("Suppressed", value); }
        public Coll<DrawingCurve> DrawingCurves => new Coll<DrawingCurve>(Of<DrawingCurve>);
    }

    /// <summary>A straight edge of a view, in sheet coordinates.</summary>
    public class DrawingCurve : InvObject
    {
        public new DrawingView Parent => Owner as DrawingView;
        public override ObjectTypeEnum Type => ObjectTypeEnum.kDrawingCurveObject;
        /// <summary>
        /// This stub always reports a line segment. Inventor's DrawingCurve.CurveType gives the
        /// actual curve type, such as an arc, circle or spline.
        /// </summary>
        public CurveTypeEnum CurveType => CurveTypeEnum.kLineSegmentCurve;
        public Point2d StartPoint => Pt("Start");
        public Point2d EndPoint => Pt("End");
        public DrawingCurveSegment Segment => new DrawingCurveSegment(this);
        internal double DistanceTo(Point2d p)
        {
            Point2d a = StartPoint, b = EndPoint;
            double dx = b.X - a.X, dy = b.Y - a.Y, l = dx * dx + dy * dy;
            var t = l == 0 ? 0 : Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / l));
            return p.DistanceTo(new Point2d(a.X + t * dx, a.Y + t * dy));
        }
    }

    public class DrawingCurveSegment
    {
        internal DrawingCurveSegment(DrawingCurve c) { Parent = c; }
        public DrawingCurve Parent { get; }
        public ObjectTypeEnum Type => ObjectTypeEnum.kDrawingCurveSegmentObject;
        /// <summary>
        /// This stub always reports a 2D line segment, and Geometry is always built as one.
        /// Inventor gives the segment's real geometry type and matching geometry object.
        /// </summary>
        public Curve2dTypeEnum GeometryType => Curve2dTypeEnum.kLineSegmentCurve2d;
        public object Geometry => new LineSegment2d(Parent.StartPoint, Parent.EndPoint);
    }

    public class GeometryIntent
    {
        internal GeometryIntent(object geometry, Point2d pointOnSheet) { Geometry = geometry; PointOnSheet = pointOnSheet; }
        public object Geometry { get; }
        public Point2d PointOnSheet { get; }
    }

    /// <summary>Base of annotations placed on a sheet: position, layer, leader, attached view curve.</summary>
    public class Annotation : InvObject, IPlaced
    {
        public new Sheet Parent => Owner as Sheet;
        /// <summary>Moving the object moves the root of its leader with it, and the leader nodes attached to it by the same distance.</summary>
        public Point2d Position
        {
            get => Pt("Position");
            set
            {
                var old = Pt("Position");
                SetPt("Position", value);
                Kids.OfType<LeaderNode>().FirstOrDefault()?.SetPt("Position", value);
                if (old != null && S("Name") != "" && Owner is Sheet sheet)
                    foreach (var n in sheet.Kids.SelectMany(k => k.Of<LeaderNode>()).Where(n => n.S("Target") == S("Name")))
                        n.Position = new Point2d(n.Position.X + value.X - old.X, n.Position.Y + value.Y - old.Y);
                Doc?.RaiseChange(CommandTypesEnum.kShapeEditCmdType);
            }
        }
        Point2d IPlaced.Place => Position;
        public Layer Layer
        {
            get => S("Layer") == "" ? null : (Doc as DrawingDocument)?.StylesManager.FindLayer(S("Layer"));
            set => Set("Layer", value?.Name);
        }
        public Leader Leader => new Leader(this);
        /// <summary>
        /// The box is a fixed-size rectangle centred on Position, taken from stored TextWidth and
        /// TextHeight (default 1.2 by 0.5). Inventor's RangeBox reflects the annotation's drawn
        /// extent.
        /// </summary>
        public Box2d RangeBox => Box2d.Around(Position, D("TextWidth", 1.2), D("TextHeight", 0.5));
        internal DrawingView View => (Owner as Sheet)?.Of<DrawingView>().FirstOrDefault(v => v.Name == S("View"));
        internal DrawingCurve Curve(string key)
        {
            var v = View;
            return v == null || S(key) == "" ? null : v.Of<DrawingCurve>().ElementAtOrDefault(I(key));
        }
    }

    public class Leader
    {
        readonly Annotation owner;
        internal Leader(Annotation o) { owner = o; }
        bool Any => owner.Kids.OfType<LeaderNode>().Any();
        /// <summary>Nothing when the object has no leader.</summary>
        public Coll<LeaderNode> AllNodes => Any ? new Coll<LeaderNode>(owner.Of<LeaderNode>) : null;
        public Coll<LeaderNode> AllLeafNodes => Any ? new Coll<LeaderNode>(() => owner.Of<LeaderNode>().Skip(1)) : null;
        public LeaderNode RootNode => owner.Of<LeaderNode>().FirstOrDefault();
    }

    public class LeaderNode : InvObject
    {
        public Point2d Position { get => Pt("Position"); set => SetPt("Position", value); }
        /// <summary>Attached to a view curve (Curve=index, on the owner's view) or to another annotation (Target=name).</summary>
        public GeometryIntent AttachedEntity
        {
            get
            {
                var a = Owner as Annotation;
                var curve = S("Curve") == "" ? null : a?.View?.Of<DrawingCurve>().ElementAtOrDefault(I("Curve"));
                if (curve != null) return new GeometryIntent(curve, Position);
                var sheet = a?.Owner as Sheet;
                var target = S("Target") == "" ? null : sheet?.Kids.FirstOrDefault(k => k.S("Name") == S("Target"));
                return target != null ? new GeometryIntent(target, Position) : null;
            }
        }
    }

    public class DimensionText
    {
        readonly DrawingDimension d;
        internal DimensionText(DrawingDimension d) { this.d = d; }
        public string Text => d.S("Text");
        public string FormattedText { get => d.S("FormattedText", d.S("Text")); set => d.Set("FormattedText", value); }
        public Point2d Origin => d.Position;
        public Box2d RangeBox => d.RangeBox;
    }

    public class Tolerance
    {
        readonly DrawingDimension d;
        internal Tolerance(DrawingDimension d) { this.d = d; }
        public ToleranceTypeEnum ToleranceType => (ToleranceTypeEnum)d.I("ToleranceType", (int)ToleranceTypeEnum.kDefaultTolerance);
        public double Upper => d.D("Upper");
        public double Lower => d.D("Lower");
        public string HoleTolerance => d.S("HoleTolerance");
        public string ShaftTolerance => d.S("ShaftTolerance");
        /// <summary>The tolerance as drawn after the dimension's text (which holds none): in millimetres or degrees.</summary>
        internal string Shown
        {
            get
            {
                bool angle = d is AngularGeneralDimension;
                string V(double v) => (v * (angle ? 180 / Math.PI : 10)).ToString("F" + d.TolerancePrecision, System.Globalization.CultureInfo.InvariantCulture) + (angle ? "\u00B0" : "");
                string Signed(double v) => (v >= 0 ? "+" : "") + V(v);
                switch (ToleranceType)
                {
                    case ToleranceTypeEnum.kSymmetricTolerance: return " \u00B1" + V(Upper);
                    case ToleranceTypeEnum.kDeviationTolerance: return " " + Signed(Upper) + "/" + Signed(Lower);
                    case ToleranceTypeEnum.kLimitsFitsStackedTolerance: case ToleranceTypeEnum.kLimitsFitsLinearTolerance:
                    case ToleranceTypeEnum.kLimitsFitsShowTolerance: case ToleranceTypeEnum.kLimitsFitsShowSizeTolerance:
                        return " " + string.Join("/", new[] { HoleTolerance, ShaftTolerance }.Where(t => t != ""));
                    default: return "";
                }
            }
        }
    }

    public class DimensionStyle : InvObject
    {
        public string Name => S("Name");
        public UnitsTypeEnum LinearUnits => (UnitsTypeEnum)I("LinearUnits", (int)UnitsTypeEnum.kMillimeterLengthUnits);
    }

    /// <summary>Model values in database units: centimetres, angles in radians; sheet positions in centimetres.</summary>
    public class DrawingDimension : Annotation
    {
        public DimensionText Text => new DimensionText(this);
        public Tolerance Tolerance => new Tolerance(this);
        public int Precision => I("Precision", 2);
        public int TolerancePrecision => I("TolerancePrecision", 3);
        public double ModelValue => D("ModelValue");
        public bool ModelValueOverridden => P.ContainsKey("OverrideModelValue");
        public double OverrideModelValue => D("OverrideModelValue");
        /// <summary>
        /// This stub gives a fresh, unnamed style on every call, so LinearUnits is always
        /// millimetres. Inventor returns the style actually assigned to the dimension.
        /// </summary>
        public DimensionStyle Style => new DimensionStyle();
        public bool Attached => View != null;
        /// <summary>Where the dimension is attached: the first view curve it names, at the curve's middle (else its text position).</summary>
        public GeometryIntent Intent => OnCurve("CurveOne");
        public GeometryIntent IntentOne => Intent;
        public GeometryIntent IntentTwo => P.ContainsKey("CurveTwo") ? OnCurve("CurveTwo") : null;
        GeometryIntent OnCurve(string key)
        {
            var c = Curve(key);
            return new GeometryIntent(c, c == null ? Position : new Point2d((c.StartPoint.X + c.EndPoint.X) / 2, (c.StartPoint.Y + c.EndPoint.Y) / 2));
        }
    }

    public class GeneralDimension : DrawingDimension { }

    public class LinearGeneralDimension : GeneralDimension
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kLinearGeneralDimensionObject;
        public DimensionTypeEnum DimensionType => (DimensionTypeEnum)I("DimensionType", (int)DimensionTypeEnum.kHorizontalDimension);
        public object ExtensionLineOne => Line("CurveOne");
        public object ExtensionLineTwo => Line("CurveTwo");
        object Line(string key) { var c = Curve(key); return c == null ? null : new LineSegment2d(c.StartPoint, c.EndPoint); }
        public bool IsBaselineSetMember => S("BaselineSet") != "";
        public bool IsChainSetMember => S("ChainSet") != "";
        public BaselineDimensionSet BaselineDimensionSet => IsBaselineSetMember ? new BaselineDimensionSet(this, "BaselineSet") : null;
        public ChainDimensionSet ChainDimensionSet => IsChainSetMember ? new ChainDimensionSet(this, "ChainSet") : null;
    }

    public class AngularGeneralDimension : GeneralDimension
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kAngularGeneralDimensionObject;
        /// <summary>
        /// This stub always gives null. Inventor returns the third intent when the angle is defined
        /// by three points.
        /// </summary>
        public GeometryIntent IntentThree => null;
    }

    public class DiameterGeneralDimension : GeneralDimension
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kDiameterGeneralDimensionObject;
    }

    public class RadiusGeneralDimension : GeneralDimension
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kRadiusGeneralDimensionObject;
    }

    public class OrdinateDimension : DrawingDimension
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kOrdinateDimensionObject;
        public bool IsOrdinateSetMember => S("OrdinateSet") != "";
        public OrdinateDimensionSet OrdinateDimensionSet => IsOrdinateSetMember ? new OrdinateDimensionSet(this, "OrdinateSet") : null;
        public Point2d JogPointOne => Pt("JogPointOne") ?? Position;
        public Point2d JogPointTwo => Pt("JogPointTwo") ?? Position;
    }

    /// <summary>A set is the dimensions of a sheet that carry the same set name; the first is its origin.</summary>
    public class DimensionSet
    {
        readonly DrawingDimension member; readonly string key;
        internal DimensionSet(DrawingDimension m, string k) { member = m; key = k; }
        internal IEnumerable<DrawingDimension> List() =>
            member.Owner.Of<DrawingDimension>().Where(d => d.S(key) == member.S(key));
        public Coll<object> Members => new Coll<object>(() => List().Cast<object>());
        public object OriginMember => List().FirstOrDefault();
        public override bool Equals(object o) => o is DimensionSet s && s.key == key && s.member.S(key) == member.S(key);
        public override int GetHashCode() => member.S(key).GetHashCode();
    }
    public class OrdinateDimensionSet : DimensionSet { internal OrdinateDimensionSet(DrawingDimension m, string k) : base(m, k) { } }
    public class BaselineDimensionSet : DimensionSet { internal BaselineDimensionSet(DrawingDimension m, string k) : base(m, k) { } }
    public class ChainDimensionSet : DimensionSet { internal ChainDimensionSet(DrawingDimension m, string k) : base(m, k) { } }

    public class HoleThreadNote : DrawingDimension
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kHoleThreadNoteObject;
        public string FormattedHoleThreadNote { get => S("FormattedHoleThreadNote"); set => Set("FormattedHoleThreadNote", value); }
        public string FormattedQuantityNote => S("FormattedQuantityNote");
    }

    public class ChamferNote : DrawingDimension
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kChamferNoteObject;
        public string FormattedChamferNote { get => S("FormattedChamferNote"); set => Set("FormattedChamferNote", value); }
        public DimensionStyle DimensionStyle => Style;
        public new string Text => S("Text");
    }

    public class DrawingDimensions : Coll<DrawingDimension>
    {
        internal DrawingDimensions(Sheet s) : base(() => s.Of<DrawingDimension>().Where(d => !(d is HoleThreadNote) && !(d is ChamferNote))) { }
    }

    public class HoleThreadNotes : Coll<HoleThreadNote> { internal HoleThreadNotes(Sheet s) : base(s.Of<HoleThreadNote>) { } }
    public class FeatureControlFrames : Coll<FeatureControlFrame> { internal FeatureControlFrames(Sheet s) : base(s.Of<FeatureControlFrame>) { } }
    public class SurfaceTextureSymbols : Coll<SurfaceTextureSymbol> { internal SurfaceTextureSymbols(Sheet s) : base(s.Of<SurfaceTextureSymbol>) { } }

    public class DrawingNote : Annotation
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kGeneralNoteObject;
        public string Text => S("Text");
        public string FormattedText { get => S("FormattedText", Text); set => Set("FormattedText", value); }
    }

    public class GeneralNote : DrawingNote { }

    public class LeaderNote : DrawingNote
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kLeaderNoteObject;
    }

    public class DrawingNotes : Coll<DrawingNote>
    {
        readonly Sheet sheet;
        internal DrawingNotes(Sheet s) : base(s.Of<DrawingNote>) { sheet = s; }
        public HoleThreadNotes HoleThreadNotes => new HoleThreadNotes(sheet);
        public Coll<ChamferNote> ChamferNotes => new Coll<ChamferNote>(sheet.Of<ChamferNote>);
    }

    public class FeatureControlFrame : Annotation
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kFeatureControlFrameObject;
        public string Notes => S("Notes");
        public Coll<FeatureControlFrameRow> FeatureControlFrameRows => new Coll<FeatureControlFrameRow>(Of<FeatureControlFrameRow>);
    }

    public class FeatureControlFrameRow : InvObject
    {
        public new FeatureControlFrame Parent => Owner as FeatureControlFrame;
        public override ObjectTypeEnum Type => ObjectTypeEnum.kFeatureControlFrameRowObject;
        public GeometricCharacteristicEnum GeometricCharacteristic => (GeometricCharacteristicEnum)I("GeometricCharacteristic", 1);
        public string Tolerance => S("Tolerance");
        public string LowerTolerance => S("LowerTolerance");
        public string DatumOne => S("DatumOne");
        public string DatumTwo => S("DatumTwo");
        public string DatumThree => S("DatumThree");
    }

    public class SurfaceTextureSymbol : Annotation
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kSurfaceTextureSymbolObject;
        public SurfaceTextureTypeEnum SurfaceTextureType => (SurfaceTextureTypeEnum)I("SurfaceTextureType", 1);
        public string SamplingLength => S("SamplingLength");
        public string AdditionalRoughness => S("AdditionalRoughness");
        public string ProductionMethod => S("ProductionMethod");
        public string MachiningAllowance => S("MachiningAllowance");
        public LayDirectionTypeEnum LayDirection => (LayDirectionTypeEnum)I("LayDirection");
    }

    public class Layer : InvObject
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kLayerObject;
        public string Name => S("Name");
        public bool Visible
        {
            get => S("Visible") != "false";
            set
            {
                Set("Visible", value);
                var ctx = new NameValueMap();
                ctx.Add("InternalNamesList", new[] { "LayerVisibilityRequest" });
                Doc?.RaiseChange(CommandTypesEnum.kReferencesChangeCmdType, ctx);
            }
        }
    }

    public class TextStyle : InvObject
    {
        public string Name => S("Name");
        public double FontSize { get => D("FontSize", 0.35); set => Set("FontSize", value); }
        public TextStyle Copy(string name)
        {
            var t = Owner.AddKid(new TextStyle());
            foreach (var p in P) t.P[p.Key] = p.Value;
            t.Set("Name", name);
            return t;
        }
    }

    public class StylesManager
    {
        readonly DrawingDocument doc;
        internal StylesManager(DrawingDocument d) { doc = d; }
        public Coll<Layer> Layers => new Coll<Layer>(doc.Of<Layer>);
        public Coll<TextStyle> TextStyles => new Coll<TextStyle>(doc.Of<TextStyle>);
        internal Layer FindLayer(string name) => doc.Of<Layer>().FirstOrDefault(l => l.Name == name);
        internal TextStyle DefaultTextStyle => doc.Of<TextStyle>().FirstOrDefault() ?? doc.AddKid(new TextStyle { P = { ["Name"] = "Default" } });
    }

    public class AttributeSets : Coll<AttributeSet>
    {
        readonly InvObject owner;
        internal AttributeSets(InvObject o) : base(o.Of<AttributeSet>) { owner = o; }
        internal bool IsNameUsed(string name) => Items().Any(s => s.Name == name);
        public Indexed<string, bool> NameIsUsed => new Indexed<string, bool>(IsNameUsed);
        /// <summary>
        /// copyWithOwner is ignored here. In Inventor it decides whether the set is copied along
        /// with its owner.
        /// </summary>
        public AttributeSet Add(string name, bool copyWithOwner = false)
        {
            if (IsNameUsed(name)) throw new ArgumentException("Attribute set exists: " + name);
            var s = owner.AddKid(new AttributeSet()); s.Set("Name", name); return s;
        }
    }

    public class AttributeSet : InvObject
    {
        public string Name => S("Name");
        public int Count => Kids.Count;
        public Indexed<string, bool> NameIsUsed => new Indexed<string, bool>(n => Of<Attribute>().Any(a => a.Name == n));
        public Attribute this[object index] =>
            index is string s ? Of<Attribute>().FirstOrDefault(a => a.Name == s) ?? throw new ArgumentException(s) : (Attribute)Kids[Convert.ToInt32(index) - 1];
        public Attribute Add(string name, ValueTypeEnum valueType, object value)
        {
            if (Of<Attribute>().Any(a => a.Name == name)) throw new ArgumentException("Attribute exists: " + name);
            var a = AddKid(new Attribute()); a.Set("Name", name); a.Set("ValueType", valueType); a.Value = value; return a;
        }
        public IEnumerator GetEnumerator() => Of<Attribute>().GetEnumerator();
    }

    public class Attribute : InvObject
    {
        public string Name => S("Name");
        public ValueTypeEnum ValueType => (ValueTypeEnum)I("ValueType", (int)ValueTypeEnum.kStringType);
        public object Value
        {
            get
            {
                switch (ValueType)
                {
                    case ValueTypeEnum.kIntegerType: return I("Value");
                    case ValueTypeEnum.kDoubleType: return D("Value");
                    case ValueTypeEnum.kBooleanType: return B("Value");
                    default: return S("Value");
                }
            }
            set => Set("Value", value);
        }
        public override void Delete() => Owner.Kids.Remove(this);
    }

    public class SelectSet : IEnumerable
    {
        readonly Document doc;
        readonly List<object> L = new List<object>();
        internal SelectSet(Document d) { doc = d; }
        public int Count => L.Count;
        public object this[int index] => L[index - 1];
        public void Select(object entity) { if (!L.Contains(entity)) { L.Add(entity); Changed(); } }
        public void Clear() { if (L.Count > 0) { L.Clear(); Changed(); } }
        internal void Remove(object entity) { if (L.Remove(entity)) Changed(); }
        void Changed() => doc.DocumentEvents.RaiseSelectSetChange();
        public IEnumerator GetEnumerator() => L.ToList().GetEnumerator();
    }
}
