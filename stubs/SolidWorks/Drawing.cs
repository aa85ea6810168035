// Stand-in for the contents of a SolidWorks drawing: sheets, views (position, scale, angle, breaks),
// display dimensions with their dimensions and tolerances, geometric tolerances, surface finish
// symbols, notes, tables, sketch segments, sketch blocks and block instances with attributes. No
// geometry engine: a view holds annotations at given sheet points and the sketch entities placed in it.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using SolidWorks.Interop.swconst;

namespace SolidWorks.Interop.sldworks
{
    /// <summary>An object of a drawing with a persist reference (its id), held by a sheet or a view.</summary>
    public abstract class Entity
    {
        public string Id { get; internal set; }
        public SketchOwner Owner { get; internal set; }
        internal abstract swSelectType_e SelectType { get; }

        /// <summary>A one-line description (host list, PDF).</summary>
        public abstract string Describe();
    }

    /// <summary>Sheets and views: each holds the entities placed in it and has its own sketch coordinates.</summary>
    public abstract class SketchOwner
    {
        internal readonly List<Entity> Items = new List<Entity>();
        internal DrawingDoc Document;
        public IReadOnlyList<Entity> Contents => Items;

        internal void Add(Entity entity)
        {
            if (entity.Id == null) entity.Id = Document.NewId();
            entity.Owner = this;
            Items.Add(entity);
        }

        /// <summary>A point of this owner's sketch on the sheet (metres).</summary>
        public abstract double[] ToSheet(double x, double y);
        public abstract double[] FromSheet(double x, double y);
    }

    public class Sheet : SketchOwner
    {
        internal string Name;
        internal double Scale1 = 1, Scale2 = 1, Width = 0.42, Height = 0.297;
        internal readonly List<View> Views = new List<View>();

        public IReadOnlyList<View> AllViews => Views;
        public string GetName() => Name;

        /// <summary>Paper size, template, scale numerator, scale denominator, first angle, width, height.</summary>
        public double[] GetProperties2() => new[] { 0, 0, Scale1, Scale2, 1, Width, Height };

        /// <summary>
        /// In this stub the return value is always 0 for every sheet, whatever its size, while
        /// SolidWorks returns the sheet's paper size as a swDwgPaperSizes_e value; only the width
        /// and height outputs follow the sheet.
        /// </summary>
        public int GetSize(ref double width, ref double height)
        {
            width = Width;
            height = Height;
            return 0;
        }

        public override double[] ToSheet(double x, double y) => new[] { x * Scale1 / Scale2, y * Scale1 / Scale2 };
        public override double[] FromSheet(double x, double y) => new[] { x * Scale2 / Scale1, y * Scale2 / Scale1 };

        internal IEnumerable<Entity> Entities() => Items.Concat(Views.SelectMany(v => v.Items));
    }

    public class View : SketchOwner
    {
        internal Sheet Sheet;
        internal string ViewName, ModelName;
        internal double X, Y, ViewScale = 1, ViewAngle, Gap = 0.01;
        internal double[] Outline = new double[4];
        internal bool Broken;
        internal readonly List<IBreakLine> BreakLines = new List<IBreakLine>();

        public string Name => ViewName;
        public string GetName2() => ViewName;
        /// <summary>Sheet point of the view's origin.</summary>
        public double[] Position => new[] { X, Y };
        public double ScaleDecimal => ViewScale;
        /// <summary>Rotation of the view on the sheet, radians.</summary>
        public double Angle => ViewAngle;
        public double BreakLineGap => Gap;
        /// <summary>Left, bottom, right and top edge on the sheet.</summary>
        public double[] GetOutline() => (double[])Outline.Clone();
        public bool IsBroken() => Broken && BreakLines.Count > 0;
        public object[] GetBreakLines() => BreakLines.Cast<object>().ToArray();
        public View GetNextView()
        {
            var index = Sheet.Views.IndexOf(this);
            return index + 1 < Sheet.Views.Count ? Sheet.Views[index + 1] : null;
        }

        public ModelDoc2 ReferencedDocument => ModelName != null && Document.Models.TryGetValue(ModelName, out var model) ? model : null;

        public object[] GetDisplayDimensions() => Of<DisplayDimension>();
        public object[] GetSFSymbols() => Of<SFSymbol>();
        public object[] GetGTols() => Of<Gtol>();
        private object[] Of<T>() => Items.OfType<T>().Any() ? Items.OfType<T>().Cast<object>().ToArray() : null;

        /// <summary>View sketch to sheet: scale, turn by the view angle, shift to the view origin.</summary>
        public override double[] ToSheet(double x, double y)
        {
            double c = Math.Cos(ViewAngle), s = Math.Sin(ViewAngle);
            return new[] { X + (c * x - s * y) * ViewScale, Y + (s * x + c * y) * ViewScale };
        }

        public override double[] FromSheet(double x, double y)
        {
            double c = Math.Cos(ViewAngle), s = Math.Sin(ViewAngle), dx = (x - X) / ViewScale, dy = (y - Y) / ViewScale;
            return new[] { c * dx + s * dy, -s * dx + c * dy };
        }
    }

    public class IBreakLine
    {
        internal int LineOrientation;
        internal double Start, End;

        public bool BreakSketchBlocks { get; set; } = true;
        /// <summary>swBreakLineOrientation_e.</summary>
        public int Orientation => LineOrientation;
        /// <summary>Position of the first (0) or second (1) line of the break.</summary>
        public double GetPosition(int index) => index == 0 ? Start : End;
    }

    public class TextFormat
    {
        public double CharHeight { get; set; } = 0.0035;
        public double LineSpacing { get; set; } = 0.001;
    }

    /// <summary>The annotation of a dimension, symbol, note or table: where it is and who owns it.</summary>
    public class Annotation
    {
        internal readonly AnnotationEntity Item;

        internal Annotation(AnnotationEntity item) { Item = item; }

        /// <summary>The sheet point of the annotation (metres).</summary>
        public double[] GetPosition() => new[] { Item.X, Item.Y, 0 };
        /// <summary>
        /// The index argument is ignored in this stub, so every text part of the annotation gets
        /// the same format, while SolidWorks returns the format of the text part at that index.
        /// </summary>
        public TextFormat GetTextFormat(int index) => Item.Format;
        public object Owner => Item.Owner;
        /// <summary>0 when a view owns the annotation, 1 for the sheet.</summary>
        public int OwnerType => Item.Owner is View ? 0 : 1;

        /// <summary>
        /// The SelectData argument is ignored in this stub and the item always gets mark 0, while
        /// SolidWorks takes the selection mark from the SelectData it is given.
        /// </summary>
        public bool Select3(bool append, SelectData data)
        {
            var document = Item.Owner.Document;
            if (!append) document.SelectionManager.Clear();
            document.SelectionManager.Add(Item, 0);
            return true;
        }
    }

    public abstract class AnnotationEntity : Entity
    {
        /// <summary>Sheet point (metres); inside a block definition, relative to the insertion point.</summary>
        internal double X, Y;
        internal TextFormat Format = new TextFormat();

        public Annotation GetAnnotation() => new Annotation(this);
    }

    public class DisplayDimension : AnnotationEntity
    {
        internal int DimensionType = (int)swDimensionType_e.swLinearDimension;
        internal readonly List<Dimension> Dimensions = new List<Dimension>();
        internal readonly Dictionary<int, string> Texts = new Dictionary<int, string>();
        internal int Precision = -2, TolerancePrecision = -3, Units;
        internal bool UseDocUnits = true, IsInspection;

        internal override swSelectType_e SelectType => swSelectType_e.swSelDIMENSIONS;

        public int Type2 => DimensionType;
        public bool Inspection => IsInspection;
        public Dimension GetDimension2(int index) => index < Dimensions.Count ? Dimensions[index] : null;
        public MathTransform GetDefinitionTransform() => MathTransform.Identity;
        public string GetText(int whichText) => Texts.TryGetValue(whichText, out var text) ? text : "";
        public int GetPrimaryPrecision2() => Precision;
        public int GetPrimaryTolPrecision2() => TolerancePrecision;
        public bool GetUseDocUnits() => UseDocUnits;
        public int GetUnits() => Units;

        public override string Describe()
        {
            var values = string.Join(" x ", Dimensions.Select(d => d.Describe()));
            return ("Dimension " + GetText((int)swDimensionTextParts_e.swDimensionTextPrefix) + values + GetText((int)swDimensionTextParts_e.swDimensionTextSuffix)).Trim();
        }
    }

    public class Dimension
    {
        /// <summary>The value in the document's units (mm, degrees).</summary>
        internal double Value;
        internal int ParameterType = (int)swDimensionParamType_e.swDimensionParamTypeDoubleLinear;
        internal double[] Direction = { 1, 0, 0 };
        internal readonly DimensionTolerance DimensionTolerance = new DimensionTolerance();

        /// <summary>The value; the configuration arguments are not used (drawings have none).</summary>
        public double[] GetValue3(int whichConfigurations, object configNames) => new[] { Value };
        public int SetValue3(double value, int whichConfigurations, object configNames) { Value = value; return 0; }
        /// <summary>swDimensionParamType_e.</summary>
        public new int GetType() => ParameterType;
        public MathVector DimensionLineDirection => new MathVector(Direction);
        public DimensionTolerance Tolerance => DimensionTolerance;

        internal string Describe() => Value.ToString(CultureInfo.InvariantCulture) + DimensionTolerance.Describe(ParameterType);
    }

    public class DimensionTolerance
    {
        internal int ToleranceType;
        /// <summary>Limits in metres (linear) or radians (angular); null when not given.</summary>
        internal double? Min, Max;
        internal string HoleFit = "", ShaftFit = "";

        /// <summary>swTolType_e.</summary>
        public int Type => ToleranceType;
        public int GetMinValue2(out double value) => Limit(Min, out value);
        public int GetMaxValue2(out double value) => Limit(Max, out value);
        public string GetHoleFitValue() => HoleFit;
        public string GetShaftFitValue() => ShaftFit;

        private int Limit(double? limit, out double value)
        {
            value = limit ?? 0;
            var valid = limit.HasValue && ToleranceType != (int)swTolType_e.swTolNONE && ToleranceType != (int)swTolType_e.swTolBASIC;
            return (int)(valid ? swDimensionToleranceWarning_e.swDimensionTolerance_ValidForType : swDimensionToleranceWarning_e.swDimensionTolerance_NotValidForType);
        }

        internal string Describe(int parameterType)
        {
            var factor = parameterType == (int)swDimensionParamType_e.swDimensionParamTypeDoubleAngular ? 180 / Math.PI : 1000;
            string Format(double v) => (v >= 0 ? "+" : "") + (v * factor).ToString("0.####", CultureInfo.InvariantCulture);
            var fit = HoleFit + ShaftFit;
            return (fit.Length > 0 ? " " + fit : "") + (Max.HasValue ? " " + Format(Max.Value) : "") + (Min.HasValue ? "/" + Format(Min.Value) : "");
        }
    }

    public class Gtol : AnnotationEntity
    {
        /// <summary>Per frame: the symbol tags, the values (tolerance 1 and 2, datums 1 to 3), the text below.</summary>
        internal readonly List<(string[] Symbols, string[] Values, string Below)> Frames = new List<(string[], string[], string)>();

        internal override swSelectType_e SelectType => swSelectType_e.swSelGTOLS;

        public string[] GetFrameSymbols3(int frameNumber) => Frames[frameNumber - 1].Symbols;
        public string[] GetFrameValues(int frameNumber) => Frames[frameNumber - 1].Values;
        public string GetBelowFrameTextAt(int frameNumber) => Frames[frameNumber - 1].Below;

        public override string Describe() =>
            "GTol " + string.Join(" | ", Frames.Select(f => string.Join(" ", f.Symbols.Concat(f.Values).Where(v => v.Length > 0))));
    }

    public class SFSymbol : AnnotationEntity
    {
        internal readonly Dictionary<int, string> Texts = new Dictionary<int, string>();
        internal int Lay, Symbol;

        internal override swSelectType_e SelectType => swSelectType_e.swSelSFSYMBOLS;

        public string GetText(int which) => Texts.TryGetValue(which, out var text) ? text : "";
        /// <summary>swSFLaySym_e.</summary>
        public int GetDirectionOfLay() => Lay;
        /// <summary>swSFSymType_e.</summary>
        public int GetSymbol() => Symbol;

        public override string Describe() =>
            "Surface " + ((swSFSymType_e)Symbol).ToString().Replace("swSF", "") + " " + string.Join(" ", Texts.OrderBy(t => t.Key).Select(t => t.Value));
    }

    public class Note : AnnotationEntity
    {
        internal string Text = "";
        internal int Balloon, Justification;

        internal override swSelectType_e SelectType => swSelectType_e.swSelNOTES;

        public string TagName { get; set; } = "";
        public bool Visible { get; set; } = true;
        public bool ReadOnly { get; set; }
        public string GetText() => Text;
        public TextFormat GetTextFormat() => Format;
        public bool SetTextFormat(int index, TextFormat format) { Format = format; return true; }
        /// <summary>
        /// Only the style is kept in this stub; the fit argument is ignored, while SolidWorks
        /// applies it to the size of the balloon.
        /// </summary>
        public bool SetBalloon(int style, int fit) { Balloon = style; return true; }
        public bool SetTextJustification(int justification) { Justification = justification; return true; }

        public override string Describe() => "Note " + Text;
    }

    public class TableAnnotation : AnnotationEntity
    {
        internal string[,] Cells;
        internal readonly List<int[]> Merges = new List<int[]>();
        internal readonly Dictionary<(int, int), int> Alignments = new Dictionary<(int, int), int>();
        internal double[] Widths;
        internal double RowHeight = 0.006;

        internal TableAnnotation(int rows, int columns)
        {
            Cells = new string[rows, columns];
            Widths = Enumerable.Repeat(0.02, columns).ToArray();
        }

        internal override swSelectType_e SelectType => swSelectType_e.swSelANNOTATIONTABLES;

        public int RowCount => Cells.GetLength(0);
        public int ColumnCount => Cells.GetLength(1);
        public string Title { get; set; } = "";
        public bool TitleVisible { get; set; }

        public string this[int row, int column]
        {
            get => Cells[row, column] ?? "";
            set => Cells[row, column] = value;
        }

        /// <summary>
        /// Every row reports the same height in this stub, whatever the row argument, while
        /// SolidWorks reports the height of the given row, and rows can differ.
        /// </summary>
        public double GetRowHeight(int row) => RowHeight;
        public double GetColumnWidth(int column) => Widths[column];
        public bool SetColumnWidth(int column, double width, int options) { Widths[column] = width; return true; }
        public bool MergeCells(int topRow, int leftColumn, int bottomRow, int rightColumn) { Merges.Add(new[] { topRow, leftColumn, bottomRow, rightColumn }); return true; }
        public bool UnmergeCells(int row, int column) => Merges.RemoveAll(m => m[0] <= row && row <= m[2] && m[1] <= column && column <= m[3]) > 0;
        public void set_CellTextHorizontalJustification(int row, int column, int alignment) => Alignments[(row, column)] = alignment;

        public override string Describe() => "Table " + Title + " (" + RowCount + "x" + ColumnCount + ")";

        internal IEnumerable<string> RowTexts() =>
            Enumerable.Range(0, RowCount).Select(r => string.Join(" | ", Enumerable.Range(0, ColumnCount).Select(c => this[r, c])));
    }

    /// <summary>A line, circle or arc of a sketch (view, sheet or block definition coordinates).</summary>
    public class SketchSegment : Entity
    {
        internal string Kind = "Line";
        /// <summary>Line: start and end. Circle: centre, radius. Arc: centre, start, end, direction.</summary>
        internal double[] Values;

        internal override swSelectType_e SelectType => swSelectType_e.swSelSKETCHSEGS;

        /// <summary>
        /// As with Annotation.Select3, the SelectData is ignored in this stub and the segment
        /// always gets mark 0, unlike SolidWorks, which uses the mark in the SelectData.
        /// </summary>
        public bool Select4(bool append, SelectData data)
        {
            var selection = Owner.Document.SelectionManager;
            if (!append) selection.Clear();
            selection.Add(this, 0);
            return true;
        }

        /// <summary>Number of points at the start of Values (the circle's radius and the arc's direction follow them).</summary>
        internal int PointCount => Kind == "Circle" ? 1 : Kind == "Arc" ? 3 : 2;

        internal void Transform(MathTransform transform)
        {
            for (var i = 0; i < PointCount; i++)
            {
                var p = new MathPoint(new[] { Values[2 * i], Values[2 * i + 1], 0 }).MultiplyTransform(transform).ArrayData;
                Values[2 * i] = p[0];
                Values[2 * i + 1] = p[1];
            }
        }

        public override string Describe() => "Sketch " + Kind;
    }

    public class SketchManager
    {
        private readonly IModelDoc2 _model;

        internal SketchManager(IModelDoc2 model) { _model = model; }

        private DrawingDoc _document => (DrawingDoc)_model;

        private SketchSegment Add(string kind, params double[] values)
        {
            var segment = new SketchSegment { Kind = kind, Values = values };
            _document.EditOwner.Add(segment);
            return segment;
        }

        public SketchSegment CreateLine(double x1, double y1, double z1, double x2, double y2, double z2) => Add("Line", x1, y1, x2, y2);
        public SketchSegment CreateCircleByRadius(double xc, double yc, double zc, double radius) => Add("Circle", xc, yc, radius);
        public SketchSegment CreateArc(double xc, double yc, double zc, double x1, double y1, double z1, double x2, double y2, double z2, short direction) =>
            Add("Arc", xc, yc, x1, y1, x2, y2, direction);

        public int GetSketchBlockDefinitionCount() => _document.Blocks.Count;
        public object[] GetSketchBlockDefinitions() => _document.Blocks.Cast<object>().ToArray();

        /// <summary>
        /// Moves the selected segments and notes into a new block definition and puts one instance of it
        /// where they were; afterwards the block's feature is selected.
        /// </summary>
        public SketchBlockDefinition MakeSketchBlockFromSelected(object insertionPoint)
        {
            var owner = _document.EditOwner;
            var selected = _document.SelectionManager.Items.Select(i => i.Item).OfType<Entity>().Where(e => e is SketchSegment || e is Note).ToList();
            if (selected.Count == 0) return null;
            var origin = insertionPoint is MathPoint point ? point.ArrayData : new double[3];
            var definition = new SketchBlockDefinition(_document) { Name = "Block" + (_document.Blocks.Count + 1) };
            foreach (var entity in selected)
            {
                entity.Owner.Items.Remove(entity);
                if (entity is SketchSegment segment)
                {
                    for (var i = 0; i < segment.PointCount; i++)
                    {
                        segment.Values[2 * i] -= origin[0];
                        segment.Values[2 * i + 1] -= origin[1];
                    }
                    definition.Segments.Add(segment);
                }
                else
                {
                    var note = (Note)entity;
                    var p = owner.FromSheet(note.X, note.Y);
                    note.X = p[0] - origin[0];
                    note.Y = p[1] - origin[1];
                    definition.Notes.Add(note);
                }
            }
            _document.Blocks.Add(definition);
            InsertSketchBlockInstance(definition, new MathPoint(origin), 1, 0);
            _document.SelectionManager.Clear();
            _document.SelectionManager.Add(definition.Feature, 0);
            return definition;
        }

        /// <summary>An instance of a block in the view or sheet being edited, at a point of its sketch.</summary>
        public SketchBlockInstance InsertSketchBlockInstance(SketchBlockDefinition definition, MathPoint position, double scale, double angle)
        {
            var instance = new SketchBlockInstance
            {
                Definition = definition, X = position.ArrayData[0], Y = position.ArrayData[1], BlockScale = scale, BlockAngle = angle,
                Name = definition.Name + "-" + ++definition.InstanceCounter
            };
            foreach (var note in definition.Notes.Where(n => n.TagName.Length > 0))
                instance.Attributes.Add(new Note { Text = note.Text, TagName = note.TagName, X = note.X, Y = note.Y, Format = note.Format });
            _document.EditOwner.Add(instance);
            return instance;
        }
    }

    public class Feature
    {
        internal SketchBlockDefinition Definition;

        public string Name
        {
            get => Definition.Name;
            set => Definition.Name = value;
        }

        public object GetSpecificFeature2() => Definition;
    }

    public class SketchBlockDefinition
    {
        private readonly DrawingDoc _document;
        internal string Name;
        internal int InstanceCounter;
        internal readonly List<SketchSegment> Segments = new List<SketchSegment>();
        internal readonly List<Note> Notes = new List<Note>();

        internal SketchBlockDefinition(DrawingDoc document)
        {
            _document = document;
            Feature = new Feature { Definition = this };
        }

        internal Feature Feature { get; }
        public IReadOnlyList<SketchSegment> AllSegments => Segments;
        public string GetName() => Name;
        public int GetInstanceCount() => _document.Instances(this).Count();
        public object[] GetInstances() => _document.Instances(this).Cast<object>().ToArray();
    }

    public class SketchBlockInstance : Entity
    {
        internal SketchBlockDefinition Definition;
        internal double X, Y, BlockScale = 1, BlockAngle;
        internal readonly List<Note> Attributes = new List<Note>();

        internal override swSelectType_e SelectType => swSelectType_e.swSelSUBSKETCHINST;

        public string Name { get; internal set; }
        public string Layer { get; set; } = "";
        /// <summary>swBlockInstanceVisibility_e.</summary>
        public int Visible { get; set; } = (int)swBlockInstanceVisibility_e.swBlockInstanceVisible;
        public SketchBlockDefinition BlockDefinition => Definition;
        /// <summary>Insertion point in the sketch of its view or sheet.</summary>
        public MathPoint InstancePosition
        {
            get => new MathPoint(new[] { X, Y, 0 });
            set { X = value.ArrayData[0]; Y = value.ArrayData[1]; }
        }
        public double Angle => BlockAngle;
        public double Scale2 => BlockScale;

        public object[] GetAttributes() => Attributes.Cast<object>().ToArray();

        public bool SetAttributeValue(string tagName, string value)
        {
            var attribute = Attributes.FirstOrDefault(a => a.TagName == tagName);
            if (attribute == null) return false;
            attribute.Text = value;
            return true;
        }

        /// <summary>
        /// The SelectData is ignored in this stub as well, so the instance is always selected with
        /// mark 0, unlike SolidWorks, which takes the mark from the SelectData.
        /// </summary>
        public bool Select(bool append, SelectData data)
        {
            var selection = Owner.Document.SelectionManager;
            if (!append) selection.Clear();
            selection.Add(this, 0);
            return true;
        }

        public override string Describe() =>
            "Block " + Definition.Name + " " + string.Join(" ", Attributes.Select(a => a.TagName + "=" + a.Text));
    }
}
