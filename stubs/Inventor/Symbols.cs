// Stand-in for the Autodesk Inventor API: sketches, sketched symbol definitions and placed symbols with prompts
// and leaders, custom tables, browser folders.
using System;
using System.Collections.Generic;
using System.Linq;

namespace Inventor
{
    public class Sketch : Annotation
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kDrawingSketchObject;
        /// <summary>
        /// This value is only stored here and changes nothing, whereas in Inventor setting it
        /// defers recomputing the sketch until it is cleared.
        /// </summary>
        public bool DeferUpdates { get; set; }
        public SketchLines SketchLines => new SketchLines(this);
        public SketchCircles SketchCircles => new SketchCircles(this);
        public SketchArcs SketchArcs => new SketchArcs(this);
        public TextBoxes TextBoxes => new TextBoxes(this);
        /// <summary>
        /// Each read gives a new object whose AddCoincident adds nothing and returns null; Inventor
        /// adds a coincident constraint and returns it.
        /// </summary>
        public GeometricConstraints GeometricConstraints => new GeometricConstraints();

        /// <summary>Rotates the entities (or copies of them) about the center; returns what was rotated.</summary>
        public ObjectCollection RotateSketchObjects(ObjectCollection entities, Point2d center, double angle, bool copy = false, bool removeConstraints = false)
        {
            // The removeConstraints argument is ignored, since this stub keeps no constraints to
            // remove; each copy is added to the same owner as its original.
            var result = new ObjectCollection();
            foreach (SketchEntity e in entities)
            {
                var t = copy ? e.Clone() : e;
                t.Rotate(center, angle);
                result.Add(t);
            }
            return result;
        }
    }

    public class DrawingSketch : Sketch { }

    public class SketchPoint
    {
        /// <summary>
        /// StartSketchPoint, EndSketchPoint and CenterSketchPoint build a new SketchPoint on every
        /// read, so flags set on one are not kept, unlike Inventor, where the sketch point
        /// persists.
        /// </summary>
        public bool ConnectionPoint { get; set; }
        public bool InsertionPoint { get; set; }
        public Point2d Geometry { get; internal set; }
    }

    public class GeometricConstraints
    {
        public object AddCoincident(object entityOne, object entityTwo) => null;
    }

    /// <summary>Lines, circles, arcs and text boxes of a sketch: points in P as "x y".</summary>
    public class SketchEntity : InvObject
    {
        public Color OverrideColor { get => Color.Parse(S("Color")); set => Set("Color", value?.Text); }
        public Layer Layer
        {
            get => (Doc as DrawingDocument)?.StylesManager.FindLayer(S("Layer"));
            set => Set("Layer", value?.Name);
        }
        internal SketchEntity Clone()
        {
            var c = (SketchEntity)Activator.CreateInstance(GetType(), true);
            foreach (var p in P) c.P[p.Key] = p.Value;
            return Owner.AddKid(c);
        }
        internal void Rotate(Point2d c, double a)
        {
            foreach (var k in P.Keys.ToList())
                if (k == "Start" || k == "End" || k == "Center" || k == "Position")
                {
                    var p = Pt(k);
                    double x = p.X - c.X, y = p.Y - c.Y;
                    SetPt(k, new Point2d(c.X + x * Math.Cos(a) - y * Math.Sin(a), c.Y + x * Math.Sin(a) + y * Math.Cos(a)));
                }
            if (P.ContainsKey("StartAngle")) Set("StartAngle", D("StartAngle") + a);
        }
    }

    public class SketchLine : SketchEntity
    {
        public LineSegment2d Geometry => new LineSegment2d(Pt("Start"), Pt("End"));
        public SketchPoint StartSketchPoint => new SketchPoint { Geometry = Pt("Start") };
        public SketchPoint EndSketchPoint => new SketchPoint { Geometry = Pt("End") };
    }

    public class SketchCircle : SketchEntity
    {
        public Arc2d Geometry => new Arc2d { Center = Pt("Center"), Radius = D("Radius") };
        public double Radius => D("Radius");
        public SketchPoint CenterSketchPoint => new SketchPoint { Geometry = Pt("Center") };
    }

    public class SketchArc : SketchEntity
    {
        public Arc2d Geometry => new Arc2d { Center = Pt("Center"), Radius = D("Radius"), StartAngle = D("StartAngle"), SweepAngle = D("SweepAngle") };
    }

    public class TextBox : SketchEntity
    {
        public Point2d Position => Pt("Position");
        /// <summary>The shown text: prompts replaced by the placed symbol's entries where one is read through it.</summary>
        public string Text => System.Text.RegularExpressions.Regex.Replace(FormattedText, "<[^>]+>", "");
        public string FormattedText { get => S("FormattedText"); set => Set("FormattedText", value); }
        public TextStyle Style
        {
            get => (Doc as DrawingDocument)?.StylesManager.TextStyles.Items().FirstOrDefault(t => t.Name == S("Style"))
                   ?? (Doc as DrawingDocument)?.StylesManager.DefaultTextStyle;
            set => Set("Style", value?.Name);
        }
        public HorizontalTextAlignmentEnum HorizontalJustification { get => (HorizontalTextAlignmentEnum)I("HorizontalJustification", 1); set => Set("HorizontalJustification", value); }
        public VerticalTextAlignmentEnum VerticalJustification { get => (VerticalTextAlignmentEnum)I("VerticalJustification", 1); set => Set("VerticalJustification", value); }
        public Color Color { get => OverrideColor; set => OverrideColor = value; }
    }

    public class SketchLines : Coll<SketchLine>
    {
        readonly Sketch s;
        internal SketchLines(Sketch s) : base(s.Of<SketchLine>) { this.s = s; }
        public SketchLine AddByTwoPoints(object startPoint, object endPoint)
        {
            var l = s.AddKid(new SketchLine());
            l.SetPt("Start", P2(startPoint)); l.SetPt("End", P2(endPoint));
            return l;
        }
        internal static Point2d P2(object o) => o as Point2d ?? (o as SketchPoint)?.Geometry;
    }

    public class SketchCircles : Coll<SketchCircle>
    {
        readonly Sketch s;
        internal SketchCircles(Sketch s) : base(s.Of<SketchCircle>) { this.s = s; }
        public SketchCircle AddByCenterRadius(object centerPoint, double radius)
        {
            var c = s.AddKid(new SketchCircle());
            c.SetPt("Center", SketchLines.P2(centerPoint)); c.Set("Radius", radius);
            return c;
        }
    }

    public class SketchArcs : Coll<SketchArc>
    {
        readonly Sketch s;
        internal SketchArcs(Sketch s) : base(s.Of<SketchArc>) { this.s = s; }
        /// <summary>Counter-clockwise from start to end when CounterClockwise is set, else clockwise.</summary>
        public SketchArc AddByCenterStartEndPoint(object centerPoint, object startPoint, object endPoint, bool counterClockwise = true)
        {
            Point2d c = SketchLines.P2(centerPoint), a = SketchLines.P2(startPoint), b = SketchLines.P2(endPoint);
            double sa = Math.Atan2(a.Y - c.Y, a.X - c.X), ea = Math.Atan2(b.Y - c.Y, b.X - c.X);
            if (!counterClockwise) { var t = sa; sa = ea; ea = t; }
            var sweep = ea - sa;
            while (sweep <= 0) sweep += 2 * Math.PI;
            var arc = s.AddKid(new SketchArc());
            arc.SetPt("Center", c); arc.Set("Radius", a.DistanceTo(c)); arc.Set("StartAngle", sa); arc.Set("SweepAngle", sweep);
            return arc;
        }
    }

    public class TextBoxes : Coll<TextBox>
    {
        readonly Sketch s;
        internal TextBoxes(Sketch s) : base(s.Of<TextBox>) { this.s = s; }
        /// <summary>
        /// The style argument is ignored, so the box keeps the default text style; Inventor applies
        /// the given style.
        /// </summary>
        public TextBox AddFitted(Point2d position, string formattedText, object style = null)
        {
            var t = s.AddKid(new TextBox());
            t.SetPt("Position", position); t.FormattedText = formattedText;
            return t;
        }
    }

    public class SketchedSymbolDefinition : InvObject
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kSketchedSymbolDefinitionObject;
        public string Name => S("Name");
        public DrawingSketch Sketch => Of<DrawingSketch>().FirstOrDefault() ?? AddKid(new DrawingSketch());
        /// <summary>
        /// Edit hands out the stored sketch itself, so changes take effect at once and ExitEdit
        /// ignores saveChanges; in Inventor, ExitEdit(false) discards the edits.
        /// </summary>
        public void Edit(out DrawingSketch sketch) { sketch = Sketch; }
        public void ExitEdit(bool saveChanges) { }
    }

    public class SketchedSymbolDefinitions : Coll<SketchedSymbolDefinition>
    {
        readonly DrawingDocument d;
        internal SketchedSymbolDefinitions(DrawingDocument d) : base(d.Of<SketchedSymbolDefinition>) { this.d = d; }
        public SketchedSymbolDefinition Add(string name)
        {
            var s = d.AddKid(new SketchedSymbolDefinition()); s.Set("Name", name);
            return s;
        }
    }

    /// <summary>A placed symbol: its definition by name, prompt entries, and an optional leader (nodes as children).</summary>
    public class SketchedSymbol : Annotation
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kSketchedSymbolObject;
        public string Name => S("Definition");
        public SketchedSymbolDefinition Definition =>
            (Doc as DrawingDocument)?.Of<SketchedSymbolDefinition>().FirstOrDefault(d => d.Name == Name);
        public bool LeaderVisible { get => S("LeaderVisible") != "false"; set => Set("LeaderVisible", value); }
        public bool Static { get => B("Static"); set => Set("Static", value); }
        public double Rotation { get => D("Rotation"); set => Set("Rotation", value); }
        public double Scale { get => D("Scale", 1); set => Set("Scale", value); }
        public string[] PromptTexts => S("Prompts").Split('\n');
        public void SetPromptResultText(TextBox text, string resultText)
        {
            var boxes = Definition.Sketch.Of<TextBox>().ToList();
            var p = PromptTexts.ToList();
            var i = Math.Max(0, boxes.IndexOf(text));
            while (p.Count <= i) p.Add("");
            p[i] = resultText;
            Set("Prompts", string.Join("\n", p));
            Doc?.RaiseChange(CommandTypesEnum.kShapeEditCmdType);
        }
        public string GetResultText(TextBox text)
        {
            var i = Definition.Sketch.Of<TextBox>().ToList().IndexOf(text);
            return i >= 0 && i < PromptTexts.Length ? PromptTexts[i] : "";
        }
    }

    public class SketchedSymbols : Coll<SketchedSymbol>
    {
        readonly Sheet sheet;
        internal SketchedSymbols(Sheet s) : base(s.Of<SketchedSymbol>) { sheet = s; }
        public SketchedSymbol Add(object definition, Point2d position, double rotation = 0, double scale = 1, object promptStrings = null)
        {
            var def = definition as SketchedSymbolDefinition ?? sheet.Doc.Of<SketchedSymbolDefinition>().First(d => d.Name == (string)definition);
            var s = new SketchedSymbol();
            s.Set("Name", "Symbol" + (sheet.Doc.Kids.Count + sheet.Kids.Count));
            s.Set("Definition", def.Name); s.SetPt("Position", position); s.Set("Rotation", rotation); s.Set("Scale", scale);
            if (promptStrings is string[] a) s.Set("Prompts", string.Join("\n", a));
            sheet.AddKid(s);
            sheet.Doc.RaiseChange(CommandTypesEnum.kShapeEditCmdType);
            return s;
        }
        /// <summary>The first point is the symbol's place; the last item the leader's attachment: a geometry intent on a
        /// view curve or on an object placed on the sheet (not on a part of one, such as a frame row or a table cell).</summary>
        public SketchedSymbol AddWithLeader(object definition, ObjectCollection leaderPoints, double rotation = 0, double scale = 1,
                                            object promptStrings = null, bool symbolAtLeaderEnd = true, bool staticSymbol = true)
        {
            if (leaderPoints.Count < 2 || !(leaderPoints[leaderPoints.Count] is GeometryIntent intent) ||
                !(intent.Geometry is Annotation || intent.Geometry is DrawingCurve))
                throw new ArgumentException("A leader needs a position and a geometry intent on sheet geometry.");
            var s = Add(definition, (Point2d)leaderPoints[1], rotation, scale, promptStrings);
            s.Static = staticSymbol;
            foreach (var p in leaderPoints.L)
            {
                var n = s.AddKid(new LeaderNode());
                n.SetPt("Position", p as Point2d ?? ((GeometryIntent)p).PointOnSheet);
                if (p is GeometryIntent gi && gi.Geometry is InvObject target)
                {
                    if (target.S("Name") == "") target.Set("Name", target.GetType().Name + Guid.NewGuid().ToString("N").Substring(0, 8));
                    n.Set("Target", target.S("Name"));
                }
            }
            return s;
        }
    }

    public class CustomTables : Coll<CustomTable>
    {
        readonly Sheet sheet;
        internal CustomTables(Sheet s) : base(s.Of<CustomTable>) { sheet = s; }
        public CustomTable Add(string title, Point2d placementPoint, int numberOfColumns, int numberOfRows, object columnTitles,
                               object contents = null, object columnWidths = null, object rowHeights = null, object moreOptions = null)
        {
            // The rowHeights and moreOptions arguments are ignored: rows get Row's 0.6 height, and
            // columns without a given width get 2.0; Inventor applies the given row heights.
            var t = sheet.AddKid(new CustomTable());
            t.Set("Title", title); t.SetPt("Position", placementPoint);
            var titles = columnTitles as string[] ?? new string[0];
            var widths = columnWidths as double[] ?? new double[0];
            var cells = contents as string[] ?? new string[0];
            for (int c = 0; c < numberOfColumns; c++)
            {
                var col = t.AddKid(new Column());
                col.Set("Title", c < titles.Length ? titles[c] : ""); col.Set("Width", c < widths.Length ? widths[c] : 2.0);
            }
            for (int r = 0; r < numberOfRows; r++)
            {
                var row = t.AddKid(new Row());
                for (int c = 0; c < numberOfColumns; c++)
                    row.AddKid(new Cell()).Set("Value", r * numberOfColumns + c < cells.Length ? cells[r * numberOfColumns + c] : "");
            }
            sheet.Doc.RaiseChange(CommandTypesEnum.kShapeEditCmdType);
            return t;
        }
    }

    public class CustomTable : Annotation
    {
        public override ObjectTypeEnum Type => ObjectTypeEnum.kCustomTableObject;
        public string Title => S("Title");
        public bool ShowTitle { get => S("ShowTitle") != "false"; set => Set("ShowTitle", value); }
        public Coll<Column> Columns => new Coll<Column>(Of<Column>);
        public Coll<Row> Rows => new Coll<Row>(Of<Row>);
        public new Box2d RangeBox
        {
            get
            {
                var p = Position;
                // Size comes from stored widths and heights plus fixed 0.6 bands, not from drawn
                // text: for example, three rows of 0.6 with the title shown give 1.8 + 0.6 + 0.6 =
                // 3.0, which hangs down from Position.
                double w = Of<Column>().Sum(c => c.Width), h = Of<Row>().Sum(r => r.Height) + (ShowTitle ? 0.6 : 0) + 0.6;
                return new Box2d { MinPoint = new Point2d(p.X, p.Y - h), MaxPoint = new Point2d(p.X + w, p.Y) };
            }
        }
    }

    public class Column : InvObject
    {
        public string Title => S("Title");
        public double Width { get => D("Width"); set => Set("Width", value); }
        public HorizontalTextAlignmentEnum ValueHorizontalJustification { get => (HorizontalTextAlignmentEnum)I("Justification", 1); set => Set("Justification", value); }
    }

    public class Row : InvObject
    {
        public double Height { get => D("Height", 0.6); set => Set("Height", value); }
        public Cell this[int column] => (Cell)Kids.Where(k => k is Cell).ElementAt(column - 1);
    }

    public class Cell : InvObject
    {
        public new CustomTable Parent => Owner?.Owner as CustomTable;
        public string Value { get => S("Value"); set => Set("Value", value); }
    }

    public class BrowserPanes
    {
        readonly DrawingDocument d;
        internal BrowserPanes(DrawingDocument d) { this.d = d; }
        public BrowserPane ActivePane => new BrowserPane(d);
    }

    /// <summary>The model browser: symbols and definitions can be put in named folders (kept as the object's "Folder").</summary>
    public class BrowserPane
    {
        readonly DrawingDocument d;
        internal BrowserPane(DrawingDocument d) { this.d = d; }
        public BrowserNode GetBrowserNodeFromObject(object o) => new BrowserNode(d, o as InvObject);
        public BrowserFolder AddBrowserFolder(string name, ObjectCollection nodes = null)
        {
            // A folder exists only as the Folder value set on its objects, so one added with no
            // nodes leaves nothing behind, and BrowserFolders finds folders only on direct
            // children of the document or its sheets; in Inventor, an added folder stays in the
            // browser even when empty.
            var f = new BrowserFolder(d, name);
            if (nodes != null) foreach (BrowserNode n in nodes) f.Add(n);
            return f;
        }
    }

    public class BrowserNode
    {
        readonly DrawingDocument d;
        internal readonly InvObject Object;
        internal BrowserNode(DrawingDocument d, InvObject o) { this.d = d; Object = o; }
        public BrowserNode Parent => new BrowserNode(d, Object?.Owner);
        public Coll<BrowserFolder> BrowserFolders => new Coll<BrowserFolder>(() =>
            d.Kids.Concat(d.Of<Sheet>().SelectMany(s => s.Kids)).Where(k => Object != null && k.Owner == Object)
             .Select(k => k.S("Folder")).Where(n => n != "").Distinct().Select(n => new BrowserFolder(d, n)));
    }

    public class BrowserFolder : NamedUi
    {
        readonly DrawingDocument d;
        internal BrowserFolder(DrawingDocument d, string name) { this.d = d; InternalName = name; }
        public string Name => InternalName;
        public void Add(BrowserNode node) => node.Object?.Set("Folder", InternalName);
    }
}
