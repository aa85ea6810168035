// Host start for the SolidWorks add-in: draws the current sheet of the stand-in's drawing (sheet
// border, view outlines, annotations as text, sketch segments and block instances) and turns
// window points into sheet points. Selected objects are drawn red, stamps on hidden layers not at all.
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

namespace SolidWorksHost
{
    internal class SheetPanel : Panel
    {
        public DrawingDoc Document;
        private double _scale, _left, _bottom;

        public SheetPanel()
        {
            DoubleBuffered = true;
            BackColor = Color.White;
        }

        public PointF ToSheet(System.Drawing.Point point) =>
            new PointF((float)((point.X - _left) / _scale), (float)((_bottom - point.Y) / _scale));

        private PointF ToWindow(double[] point) => new PointF((float)(_left + point[0] * _scale), (float)(_bottom - point[1] * _scale));

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var sheet = Document?.GetCurrentSheet();
            if (sheet == null) return;
            _scale = Math.Min((Width - 20) / sheet.Width, (Height - 20) / sheet.Height);
            _left = 10;
            _bottom = 10 + sheet.Height * _scale;
            var g = e.Graphics;
            g.DrawRectangle(Pens.Gray, 10, 10, (float)(sheet.Width * _scale), (float)(sheet.Height * _scale));
            var selection = Document.SelectionManager;
            var selected = Enumerable.Range(1, selection.GetSelectedObjectCount2(-1)).Select(i => selection.GetSelectedObject6(i, -1)).ToList();
            using (var font = new Font(FontFamily.GenericSansSerif, 8))
            {
                // Each view appears only as its outline rectangle labelled with name and scale,
                // whereas SolidWorks also draws the model geometry inside a view.
                foreach (var view in sheet.AllViews)
                {
                    var outline = view.GetOutline();
                    var a = ToWindow(new[] { outline[0], outline[3] });
                    var b = ToWindow(new[] { outline[2], outline[1] });
                    g.DrawRectangle(Pens.SteelBlue, a.X, a.Y, b.X - a.X, b.Y - a.Y);
                    g.DrawString(view.Name + " (" + view.ScaleDecimal + ")", font, Brushes.SteelBlue, a.X, b.Y + 2);
                }
                foreach (var owner in sheet.AllViews.Cast<SketchOwner>().Concat(new[] { sheet }))
                {
                    foreach (var entity in owner.Contents)
                    {
                        var color = selected.Contains(entity) ? Color.Red : Color.Black;
                        using (var pen = new Pen(color))
                        using (var brush = new SolidBrush(color))
                        {
                            switch (entity)
                            {
                                case SketchSegment segment:
                                    DrawSegment(g, pen, segment, p => owner.ToSheet(p[0], p[1]));
                                    break;
                                case SketchBlockInstance instance:
                                    if (!DrawingFile.Shown(Document, instance)) break;
                                    double c = Math.Cos(instance.BlockAngle) * instance.BlockScale, s = Math.Sin(instance.BlockAngle) * instance.BlockScale;
                                    Func<double[], double[]> place = p => owner.ToSheet(instance.X + c * p[0] - s * p[1], instance.Y + s * p[0] + c * p[1]);
                                    if (!selected.Contains(entity)) pen.Color = ColorTranslator.FromOle(Document.GetLayerManager().GetLayer(instance.Layer)?.Color ?? 0);
                                    foreach (var part in instance.Definition.AllSegments) DrawSegment(g, pen, part, place);
                                    foreach (var attribute in instance.Attributes)
                                        DrawText(g, attribute.GetText(), font, new SolidBrush(pen.Color), ToWindow(place(new[] { attribute.X, attribute.Y })), true);
                                    break;
                                case AnnotationEntity annotation:
                                    var position = ToWindow(annotation.GetAnnotation().GetPosition());
                                    // Annotations become plain text at their position and a table
                                    // becomes rows joined with bars, whereas SolidWorks renders
                                    // annotations and table grids graphically.
                                    var text = entity is TableAnnotation table ? string.Join("\n", Enumerable.Range(0, table.RowCount).Select(r => string.Join(" | ", Enumerable.Range(0, table.ColumnCount).Select(col => table[r, col])))) : entity.Describe();
                                    DrawText(g, text, font, brush, position, false);
                                    break;
                            }
                        }
                    }
                }
            }
        }

        private static void DrawText(Graphics g, string text, Font font, Brush brush, PointF at, bool centred)
        {
            var size = g.MeasureString(text, font);
            g.DrawString(text, font, brush, centred ? at.X - size.Width / 2 : at.X, centred ? at.Y - size.Height / 2 : at.Y - size.Height);
        }

        private void DrawSegment(Graphics g, Pen pen, SketchSegment segment, Func<double[], double[]> place)
        {
            var v = segment.Values;
            // Only lines, circles and arcs are drawn and other segment kinds are skipped, whereas
            // SolidWorks shows every sketch entity type.
            switch (segment.Kind)
            {
                case "Line":
                    g.DrawLine(pen, ToWindow(place(new[] { v[0], v[1] })), ToWindow(place(new[] { v[2], v[3] })));
                    break;
                case "Circle":
                    var centre = ToWindow(place(new[] { v[0], v[1] }));
                    var edge = ToWindow(place(new[] { v[0] + v[2], v[1] }));
                    var r = Math.Max(1, (float)Math.Sqrt((edge.X - centre.X) * (edge.X - centre.X) + (edge.Y - centre.Y) * (edge.Y - centre.Y)));
                    g.DrawEllipse(pen, centre.X - r, centre.Y - r, 2 * r, 2 * r);
                    break;
                case "Arc":
                    var points = Enumerable.Range(0, 3).Select(i => ToWindow(place(new[] { v[2 * i], v[2 * i + 1] }))).ToArray();
                    var radius = Math.Max(1, Math.Sqrt(Math.Pow(points[1].X - points[0].X, 2) + Math.Pow(points[1].Y - points[0].Y, 2)));
                    var start = Math.Atan2(points[1].Y - points[0].Y, points[1].X - points[0].X) * 180 / Math.PI;
                    var end = Math.Atan2(points[2].Y - points[0].Y, points[2].X - points[0].X) * 180 / Math.PI;
                    var sweep = (end - start + 360) % 360;
                    if (v[6] < 0) sweep -= 360;
                    g.DrawArc(pen, (float)(points[0].X - radius), (float)(points[0].Y - radius), (float)(2 * radius), (float)(2 * radius), (float)start, (float)(-sweep));
                    break;
            }
        }
    }
}
