// Stand-in for SolidWorks files: a drawing is kept in a small XML file of the stand-in's own (units,
// detailing precisions, summary and custom properties, layers, referenced models with their
// properties, block definitions, sheets with views and their contents, 3rd-party storage streams).
// No renderer: a PDF is a plain text listing of the sheets and their annotations.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using SolidWorks.Interop.swconst;

namespace SolidWorks.Interop.sldworks
{
    public static class DrawingFile
    {
        private static readonly string[] SummaryNames =
            { "Title", "Subject", "Author", "Keywords", "Comment", "SavedBy", "CreateDate", "SaveDate", "CreateDate2", "SaveDate2" };
        private static readonly CultureInfo Invariant = CultureInfo.InvariantCulture;

        #region reading

        internal static ModelDoc2 Load(ISldWorks application, string path)
        {
            var root = XDocument.Load(path).Root;
            var document = new DrawingDoc { Application = application, PathName = Path.GetFullPath(path) };
            ReadProperties(document, root);
            document.NextId = (int)Number(root, "nextId", 1);
            document.LengthUnitValue = (int)Choice<swLengthUnit_e>(root, "lengthUnit");
            document.AngularUnitValue = (int)Choice<swAngleUnit_e>(root, "angularUnit");
            foreach (swUserPreferenceIntegerValue_e preference in Enum.GetValues(typeof(swUserPreferenceIntegerValue_e)))
                if (root.Attribute(preference.ToString()) != null) document.Preferences[preference] = (int)Number(root, preference.ToString(), 2);
            foreach (var e in root.Elements("Layer"))
                document.Layers.Layers.Add(new Layer { Name = Text(e, "name"), Description = Text(e, "description"), Color = (int)Number(e, "color", 0), Visible = Flag(e, "visible", true) });
            foreach (var e in root.Elements("Model"))
            {
                // Each referenced model is rebuilt as a PartDoc that holds only its path and
                // properties, even when the name points to an assembly. In SolidWorks a drawing
                // can reference an assembly, and that model is then an assembly document.
                var model = new PartDoc { Application = application, PathName = Text(e, "name") };
                ReadProperties(model, e);
                document.Models[model.PathName] = model;
            }
            foreach (var e in root.Elements("Block"))
            {
                var block = new SketchBlockDefinition(document) { Name = Text(e, "name"), InstanceCounter = (int)Number(e, "instances", 0) };
                foreach (var entity in e.Elements().Select(ReadEntity))
                    if (entity is SketchSegment segment) block.Segments.Add(segment);
                    else if (entity is Note note) block.Notes.Add(note);
                document.Blocks.Add(block);
            }
            foreach (var e in root.Elements("Sheet"))
            {
                var scale = Text(e, "scale", "1:1").Split(':');
                var sheet = new Sheet
                {
                    Document = document, Name = Text(e, "name"), Scale1 = Parse(scale[0]), Scale2 = Parse(scale[1]),
                    Width = Number(e, "width", 0.42), Height = Number(e, "height", 0.297)
                };
                document.Sheets.Add(sheet);
                foreach (var v in e.Elements("View"))
                {
                    var view = new View
                    {
                        Document = document, Sheet = sheet, ViewName = Text(v, "name"), ModelName = (string)v.Attribute("model"),
                        X = Number(v, "x", 0), Y = Number(v, "y", 0), ViewScale = Number(v, "scale", 1), ViewAngle = Number(v, "angle", 0),
                        Outline = Numbers(v, "outline"), Broken = Flag(v, "broken", false), Gap = Number(v, "gap", 0.01)
                    };
                    foreach (var b in v.Elements("Break"))
                        view.BreakLines.Add(new IBreakLine { LineOrientation = (int)Choice<swBreakLineOrientation_e>(b, "orientation"), Start = Number(b, "start", 0), End = Number(b, "end", 0), BreakSketchBlocks = Flag(b, "blocks", true) });
                    sheet.Views.Add(view);
                    ReadContents(document, view, v);
                }
                ReadContents(document, sheet, e);
            }
            document.CurrentSheet = document.Sheets.FirstOrDefault(s => s.Name == (string)root.Attribute("currentSheet")) ?? document.Sheets.FirstOrDefault();
            foreach (var e in root.Elements("Storage"))
                document.Storage[Text(e, "name")] = Convert.FromBase64String(e.Value);
            return document;
        }

        private static void ReadProperties(IModelDoc2 document, XElement e)
        {
            var summary = e.Element("Summary");
            for (var i = 0; i < SummaryNames.Length; i++) document.Summary[i] = (string)summary?.Attribute(SummaryNames[i]);
            foreach (var p in e.Elements("Property")) document.CustomProperties[Text(p, "name")] = Text(p, "value");
        }

        private static void ReadContents(DrawingDoc document, SketchOwner owner, XElement e)
        {
            foreach (var item in e.Elements())
            {
                var entity = ReadEntity(item);
                if (entity == null) continue;
                entity.Owner = owner;
                owner.Items.Add(entity);
                if (entity is SketchBlockInstance instance)
                {
                    instance.Definition = document.Blocks.First(b => b.Name == Text(item, "block"));
                    foreach (var note in instance.Definition.Notes.Where(n => n.TagName.Length > 0))
                        instance.Attributes.Add(new Note { TagName = note.TagName, X = note.X, Y = note.Y, Format = note.Format, Visible = note.Visible, ReadOnly = note.ReadOnly,
                            Text = (string)item.Elements("Attribute").FirstOrDefault(a => Text(a, "tag") == note.TagName)?.Attribute("value") ?? note.Text });
                }
            }
        }

        private static Entity ReadEntity(XElement e)
        {
            Entity entity;
            switch (e.Name.LocalName)
            {
                case "Dimension":
                    var dimension = new DisplayDimension
                    {
                        DimensionType = (int)Choice<swDimensionType_e>(e, "type", swDimensionType_e.swLinearDimension), Precision = (int)Number(e, "precision", -2),
                        TolerancePrecision = (int)Number(e, "tolPrecision", -3), UseDocUnits = Flag(e, "useDocUnits", true), Units = (int)Number(e, "units", 0),
                        IsInspection = Flag(e, "inspection", false)
                    };
                    foreach (swDimensionTextParts_e part in Enum.GetValues(typeof(swDimensionTextParts_e)))
                        if (e.Attribute(TextPart(part)) != null) dimension.Texts[(int)part] = Text(e, TextPart(part));
                    foreach (var v in e.Elements("Value"))
                    {
                        var value = new Dimension { Value = Number(v, "value", 0), ParameterType = (int)Choice<swDimensionParamType_e>(v, "param", swDimensionParamType_e.swDimensionParamTypeDoubleLinear) };
                        if (v.Attribute("direction") != null) value.Direction = Numbers(v, "direction");
                        value.DimensionTolerance.ToleranceType = (int)Choice<swTolType_e>(v, "tol");
                        value.DimensionTolerance.Min = v.Attribute("min") == null ? (double?)null : Number(v, "min", 0);
                        value.DimensionTolerance.Max = v.Attribute("max") == null ? (double?)null : Number(v, "max", 0);
                        value.DimensionTolerance.HoleFit = Text(v, "holeFit");
                        value.DimensionTolerance.ShaftFit = Text(v, "shaftFit");
                        dimension.Dimensions.Add(value);
                    }
                    entity = dimension;
                    break;
                case "Gtol":
                    var gtol = new Gtol();
                    foreach (var f in e.Elements("Frame"))
                        gtol.Frames.Add((Text(f, "symbols").Split(';'), Text(f, "values").Split(';'), Text(f, "below")));
                    entity = gtol;
                    break;
                case "Surface":
                    var symbol = new SFSymbol { Symbol = (int)Choice<swSFSymType_e>(e, "symbol"), Lay = (int)Choice<swSFLaySym_e>(e, "lay") };
                    foreach (var a in e.Attributes().Where(a => a.Name.LocalName.StartsWith("text")))
                        symbol.Texts[int.Parse(a.Name.LocalName.Substring(4), Invariant)] = a.Value;
                    entity = symbol;
                    break;
                case "Note":
                    entity = new Note
                    {
                        Text = Text(e, "text"), TagName = Text(e, "tag"), Balloon = (int)Number(e, "balloon", 0), Justification = (int)Number(e, "justification", 0),
                        Visible = Flag(e, "visible", true), ReadOnly = Flag(e, "readOnly", false)
                    };
                    break;
                case "Table":
                    var table = new TableAnnotation((int)Number(e, "rows", 1), (int)Number(e, "columns", 1)) { Title = Text(e, "title"), TitleVisible = Flag(e, "titleVisible", false) };
                    if (e.Attribute("widths") != null) table.Widths = Numbers(e, "widths");
                    foreach (var c in e.Elements("Cell")) table[(int)Number(c, "row", 0), (int)Number(c, "column", 0)] = c.Value;
                    foreach (var m in e.Elements("Merge")) table.Merges.Add(Numbers(m, "cells").Select(v => (int)v).ToArray());
                    foreach (var a in e.Elements("Align")) table.Alignments[((int)Number(a, "row", 0), (int)Number(a, "column", 0))] = (int)Number(a, "value", 0);
                    entity = table;
                    break;
                case "Line":
                case "Circle":
                case "Arc":
                    entity = new SketchSegment { Kind = e.Name.LocalName, Values = Numbers(e, "values") };
                    break;
                case "Instance":
                    entity = new SketchBlockInstance
                    {
                        Name = Text(e, "name"), X = Number(e, "x", 0), Y = Number(e, "y", 0), BlockScale = Number(e, "scale", 1), BlockAngle = Number(e, "angle", 0),
                        Layer = Text(e, "layer"), Visible = (int)Choice<swBlockInstanceVisibility_e>(e, "visible", swBlockInstanceVisibility_e.swBlockInstanceVisible)
                    };
                    break;
                default:
                    return null;
            }
            entity.Id = (string)e.Attribute("id");
            if (entity is AnnotationEntity annotation)
            {
                annotation.X = Number(e, "x", 0);
                annotation.Y = Number(e, "y", 0);
                annotation.Format = new TextFormat { CharHeight = Number(e, "charHeight", 0.0035), LineSpacing = Number(e, "lineSpacing", 0.001) };
            }
            return entity;
        }

        #endregion

        #region writing

        internal static void Save(IModelDoc2 document, string path)
        {
            var drawing = (DrawingDoc)document;
            var root = new XElement("Drawing",
                new XAttribute("nextId", drawing.NextId),
                new XAttribute("lengthUnit", (swLengthUnit_e)drawing.LengthUnitValue),
                new XAttribute("angularUnit", (swAngleUnit_e)drawing.AngularUnitValue),
                drawing.Preferences.Select(p => new XAttribute(p.Key.ToString(), p.Value)),
                new XAttribute("currentSheet", drawing.CurrentSheet?.Name ?? ""),
                WriteProperties(drawing),
                drawing.Layers.Layers.Select(l => new XElement("Layer", new XAttribute("name", l.Name), new XAttribute("description", l.Description ?? ""), new XAttribute("color", l.Color), new XAttribute("visible", l.Visible))),
                drawing.Models.Values.Select(m => new XElement("Model", new XAttribute("name", m.PathName), WriteProperties(m))),
                drawing.Blocks.Select(b => new XElement("Block", new XAttribute("name", b.Name), new XAttribute("instances", b.InstanceCounter),
                    b.Segments.Select(WriteEntity), b.Notes.Select(WriteEntity))),
                drawing.Sheets.Select(s => new XElement("Sheet", new XAttribute("name", s.Name), new XAttribute("scale", Format(s.Scale1) + ":" + Format(s.Scale2)),
                    new XAttribute("width", Format(s.Width)), new XAttribute("height", Format(s.Height)),
                    s.Views.Select(v => new XElement("View", new XAttribute("name", v.ViewName), v.ModelName == null ? null : new XAttribute("model", v.ModelName),
                        new XAttribute("x", Format(v.X)), new XAttribute("y", Format(v.Y)), new XAttribute("scale", Format(v.ViewScale)), new XAttribute("angle", Format(v.ViewAngle)),
                        new XAttribute("outline", Format(v.Outline)), new XAttribute("broken", v.Broken), new XAttribute("gap", Format(v.Gap)),
                        v.BreakLines.Select(b => new XElement("Break", new XAttribute("orientation", (swBreakLineOrientation_e)b.LineOrientation), new XAttribute("start", Format(b.Start)),
                            new XAttribute("end", Format(b.End)), new XAttribute("blocks", b.BreakSketchBlocks))),
                        v.Items.Select(WriteEntity))),
                    s.Items.Select(WriteEntity))),
                drawing.Storage.Select(s => new XElement("Storage", new XAttribute("name", s.Key), Convert.ToBase64String(s.Value))));
            new XDocument(root).Save(path);
        }

        private static IEnumerable<XElement> WriteProperties(IModelDoc2 document)
        {
            yield return new XElement("Summary", SummaryNames.Select((n, i) => document.Summary[i] == null ? null : new XAttribute(n, document.Summary[i])));
            foreach (var p in document.CustomProperties) yield return new XElement("Property", new XAttribute("name", p.Key), new XAttribute("value", p.Value));
        }

        private static XElement WriteEntity(Entity entity)
        {
            XElement e;
            switch (entity)
            {
                case DisplayDimension d:
                    e = new XElement("Dimension", new XAttribute("type", (swDimensionType_e)d.DimensionType), new XAttribute("precision", d.Precision),
                        new XAttribute("tolPrecision", d.TolerancePrecision), new XAttribute("useDocUnits", d.UseDocUnits), new XAttribute("units", d.Units),
                        new XAttribute("inspection", d.IsInspection), d.Texts.Select(t => new XAttribute(TextPart((swDimensionTextParts_e)t.Key), t.Value)),
                        d.Dimensions.Select(v => new XElement("Value", new XAttribute("value", Format(v.Value)), new XAttribute("param", (swDimensionParamType_e)v.ParameterType),
                            new XAttribute("direction", Format(v.Direction)), new XAttribute("tol", (swTolType_e)v.DimensionTolerance.ToleranceType),
                            v.DimensionTolerance.Min.HasValue ? new XAttribute("min", Format(v.DimensionTolerance.Min.Value)) : null,
                            v.DimensionTolerance.Max.HasValue ? new XAttribute("max", Format(v.DimensionTolerance.Max.Value)) : null,
                            new XAttribute("holeFit", v.DimensionTolerance.HoleFit), new XAttribute("shaftFit", v.DimensionTolerance.ShaftFit))));
                    break;
                case Gtol g:
                    e = new XElement("Gtol", g.Frames.Select(f => new XElement("Frame", new XAttribute("symbols", string.Join(";", f.Symbols)),
                        new XAttribute("values", string.Join(";", f.Values)), new XAttribute("below", f.Below))));
                    break;
                case SFSymbol s:
                    e = new XElement("Surface", new XAttribute("symbol", (swSFSymType_e)s.Symbol), new XAttribute("lay", (swSFLaySym_e)s.Lay),
                        s.Texts.Select(t => new XAttribute("text" + t.Key, t.Value)));
                    break;
                case Note n:
                    e = new XElement("Note", new XAttribute("text", n.Text), new XAttribute("tag", n.TagName), new XAttribute("balloon", n.Balloon),
                        new XAttribute("justification", n.Justification), new XAttribute("visible", n.Visible), new XAttribute("readOnly", n.ReadOnly));
                    break;
                case TableAnnotation t:
                    e = new XElement("Table", new XAttribute("rows", t.RowCount), new XAttribute("columns", t.ColumnCount), new XAttribute("title", t.Title),
                        new XAttribute("titleVisible", t.TitleVisible), new XAttribute("widths", Format(t.Widths)),
                        from r in Enumerable.Range(0, t.RowCount) from c in Enumerable.Range(0, t.ColumnCount)
                        select new XElement("Cell", new XAttribute("row", r), new XAttribute("column", c), t[r, c]),
                        t.Merges.Select(m => new XElement("Merge", new XAttribute("cells", string.Join(" ", m)))),
                        t.Alignments.Select(a => new XElement("Align", new XAttribute("row", a.Key.Item1), new XAttribute("column", a.Key.Item2), new XAttribute("value", a.Value))));
                    break;
                case SketchSegment s:
                    e = new XElement(s.Kind, new XAttribute("values", Format(s.Values)));
                    break;
                case SketchBlockInstance i:
                    e = new XElement("Instance", new XAttribute("name", i.Name), new XAttribute("block", i.Definition.Name), new XAttribute("x", Format(i.X)), new XAttribute("y", Format(i.Y)),
                        new XAttribute("scale", Format(i.BlockScale)), new XAttribute("angle", Format(i.BlockAngle)), new XAttribute("layer", i.Layer),
                        new XAttribute("visible", (swBlockInstanceVisibility_e)i.Visible),
                        i.Attributes.Select(a => new XElement("Attribute", new XAttribute("tag", a.TagName), new XAttribute("value", a.Text))));
                    break;
                default:
                    return null;
            }
            if (entity.Id != null) e.Add(new XAttribute("id", entity.Id));
            if (entity is AnnotationEntity annotation)
                e.Add(new XAttribute("x", Format(annotation.X)), new XAttribute("y", Format(annotation.Y)),
                    new XAttribute("charHeight", Format(annotation.Format.CharHeight)), new XAttribute("lineSpacing", Format(annotation.Format.LineSpacing)));
            return e;
        }

        #endregion

        #region PDF

        /// <summary>One page per sheet: its views and what they hold; block instances on hidden layers are left out.</summary>
        internal static void WritePdf(DrawingDoc drawing, IEnumerable<Sheet> sheets, string path)
        {
            var pages = new List<List<string>>();
            foreach (var sheet in sheets)
            {
                var lines = new List<string> { Path.GetFileName(drawing.PathName) + " - " + sheet.Name + " (" + Format(sheet.Scale1) + ":" + Format(sheet.Scale2) + ")", "" };
                foreach (var owner in sheet.Views.Cast<SketchOwner>().Concat(new[] { sheet }))
                {
                    var shown = owner.Items.Where(i => !(i is SketchSegment) && Shown(drawing, i)).ToList();
                    if (shown.Count == 0) continue;
                    lines.Add(owner is View view ? "View " + view.Name : "Sheet");
                    foreach (var item in shown)
                    {
                        lines.Add("  " + item.Describe());
                        if (item is TableAnnotation table) lines.AddRange(table.RowTexts().Select(r => "    " + r));
                    }
                }
                pages.Add(lines);
            }
            WritePdfPages(pages, path);
        }

        internal static bool Shown(DrawingDoc drawing, Entity item) =>
            !(item is SketchBlockInstance instance) ||
            instance.Visible != (int)swBlockInstanceVisibility_e.swBlockInstanceHidden && (drawing.Layers.GetLayer(instance.Layer)?.Visible ?? true);

        private static void WritePdfPages(List<List<string>> pages, string path)
        {
            var objects = new List<string> { "<< /Type /Catalog /Pages 2 0 R >>", null, "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>" };
            var kids = new List<string>();
            foreach (var page in pages.DefaultIfEmpty(new List<string>()))
            {
                for (var start = 0; start == 0 || start < page.Count; start += 60)
                {
                    var text = new StringBuilder("BT /F1 10 Tf 40 800 Td 14 TL\n");
                    foreach (var line in page.Skip(start).Take(60))
                        text.Append('(').Append(line.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") Tj T*\n");
                    text.Append("ET");
                    objects.Add("<< /Length " + Encoding.GetEncoding(1252).GetByteCount(text.ToString()) + " >>\nstream\n" + text + "\nendstream");
                    // Every page in this stub gets a fixed A4 portrait media box and holds at most
                    // 60 text lines, so a long sheet runs onto extra pages. SolidWorks instead
                    // sizes each exported PDF page from its sheet.
                    objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " + objects.Count + " 0 R >>");
                    kids.Add(objects.Count + " 0 R");
                }
            }
            objects[1] = "<< /Type /Pages /Kids [" + string.Join(" ", kids) + "] /Count " + kids.Count + " >>";
            var encoding = Encoding.GetEncoding(1252);
            using (var file = new FileStream(path, FileMode.Create))
            {
                var offsets = new List<long>();
                void Write(string s) { var b = encoding.GetBytes(s); file.Write(b, 0, b.Length); }
                Write("%PDF-1.4\n");
                for (var i = 0; i < objects.Count; i++)
                {
                    offsets.Add(file.Position);
                    Write((i + 1) + " 0 obj\n" + objects[i] + "\nendobj\n");
                }
                var xref = file.Position;
                Write("xref\n0 " + (objects.Count + 1) + "\n0000000000 65535 f \n" + string.Concat(offsets.Select(o => o.ToString("D10") + " 00000 n \n")));
                Write("trailer\n<< /Size " + (objects.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            }
        }

        #endregion

        #region values

        private static string TextPart(swDimensionTextParts_e part) => part.ToString().Replace("swDimensionText", "").ToLowerInvariant();
        private static string Text(XElement e, string name, string fallback = "") => (string)e.Attribute(name) ?? fallback;
        private static double Parse(string text) => double.Parse(text, Invariant);
        private static double Number(XElement e, string name, double fallback) => e.Attribute(name) == null ? fallback : Parse(e.Attribute(name).Value);
        private static double[] Numbers(XElement e, string name) =>
            Text(e, name).Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries).Select(Parse).ToArray();
        private static bool Flag(XElement e, string name, bool fallback) => e.Attribute(name) == null ? fallback : (bool)e.Attribute(name);
        private static T Choice<T>(XElement e, string name, T fallback = default(T)) where T : struct =>
            e.Attribute(name) == null ? fallback : (T)Enum.Parse(typeof(T), e.Attribute(name).Value);
        private static string Format(double value) => value.ToString("R", Invariant);
        private static string Format(double[] values) => string.Join(" ", values.Select(Format));

        #endregion
    }
}
