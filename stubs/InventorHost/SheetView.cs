// Stand-in for the Autodesk Inventor host program: a plain picture of the active sheet (views, curves,
// annotations, placed symbols), for selecting and clicking. Not a renderer of the real program's graphics.
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Inventor;

namespace InventorHost
{
    public class SheetView : Panel
    {
        public DrawingDocument Document;
        public event Action<MouseButtons, Inventor.Point2d, InvObject> SheetClick;
        public SheetView() { DoubleBuffered = true; BackColor = System.Drawing.Color.White; }

        Sheet Sheet => Document?.ActiveSheet;
        float Scale => Sheet == null ? 1 : (float)Math.Min((Width - 20) / Sheet.Width, (Height - 20) / Sheet.Height);
        PointF ToScreen(Inventor.Point2d p) => new PointF(10 + (float)p.X * Scale, Height - 10 - (float)p.Y * Scale);
        Inventor.Point2d ToSheet(System.Drawing.Point p) => new Inventor.Point2d((p.X - 10) / Scale, (Height - 10 - p.Y) / Scale);

        protected override void OnResize(EventArgs e) { base.OnResize(e); Invalidate(); }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            if (Sheet == null) return;
            var p = ToSheet(e.Location);
            // Hit testing uses only each annotation's Position point, taking the nearest one
            // within 1.0 sheet units, not the drawn extent of the annotation as Inventor's own
            // selection does; an annotation without a Position can never be hit.
            var hit = Sheet.Kids.OfType<Annotation>().Where(a => a.Position != null)
                .OrderBy(a => a.Position.DistanceTo(p)).FirstOrDefault(a => a.Position.DistanceTo(p) < 1.0);
            SheetClick?.Invoke(e.Button, p, hit);
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (Sheet == null) return;
            var g = e.Graphics;
            var selected = Document.SelectSet.Cast<object>().ToList();
            g.DrawRectangle(Pens.Gray, 10, Height - 10 - (float)Sheet.Height * Scale, (float)Sheet.Width * Scale, (float)Sheet.Height * Scale);
            var hidden = Document.StylesManager.Layers.Cast<Layer>().Where(l => !l.Visible).Select(l => l.Name).ToList();
            foreach (var v in Sheet.DrawingViews.Cast<DrawingView>())
            {
                foreach (DrawingCurve c in v.DrawingCurves) g.DrawLine(Pens.Black, ToScreen(c.StartPoint), ToScreen(c.EndPoint));
                g.DrawString(v.Name, Font, Brushes.Gray, ToScreen(new Inventor.Point2d(v.Left, v.Top - v.Height - 0.3)));
            }
            foreach (var a in Sheet.Kids.OfType<Annotation>().Where(a => !(a is DrawingView) && a.Position != null))
            {
                if (a.Layer != null && hidden.Contains(a.Layer.Name)) continue;
                var brush = selected.Contains(a) ? Brushes.Red : Brushes.DarkBlue;
                var pen = selected.Contains(a) ? Pens.Red : Pens.DarkBlue;
                var at = ToScreen(a.Position);
                if (a is SketchedSymbol s && s.Definition != null)
                {
                    if (s.LeaderVisible && s.Leader.AllNodes != null)
                        foreach (var pair in s.Leader.AllNodes.Cast<LeaderNode>().Zip(s.Leader.AllNodes.Cast<LeaderNode>().Skip(1), (x, y) => (x, y)))
                            g.DrawLine(pen, ToScreen(pair.x.Position), ToScreen(pair.y.Position));
                    foreach (var k in s.Definition.Sketch.Kids)
                    {
                        Inventor.Point2d Off(string key) { var q = k.Pt(key); return new Inventor.Point2d(q.X + s.Position.X, q.Y + s.Position.Y); }
                        if (k is SketchCircle c)
                        {
                            var r = (float)c.Radius * Scale; var m = ToScreen(Off("Center"));
                            g.DrawEllipse(pen, m.X - r, m.Y - r, 2 * r, 2 * r);
                        }
                        else if (k is SketchLine) g.DrawLine(pen, ToScreen(Off("Start")), ToScreen(Off("End")));
                        else if (k is Inventor.TextBox)
                        {
                            var text = s.GetResultText((Inventor.TextBox)k);
                            var size = g.MeasureString(text, Font);
                            var m = ToScreen(Off("Position"));
                            g.DrawString(text, Font, brush, m.X - size.Width / 2, m.Y - size.Height / 2);
                        }
                    }
                }
                else
                {
                    string text = a is ChamferNote cn ? cn.Text : a is DrawingDimension d ? d.Text.Text + d.Tolerance.Shown : a is DrawingNote n ? n.Text
                        : a is FeatureControlFrame f ? "[" + string.Join("|", f.FeatureControlFrameRows.Cast<FeatureControlFrameRow>().Select(r => r.GeometricCharacteristic.ToString().Substring(1) + " " + r.Tolerance + " " + r.DatumOne)) + "]"
                        : a is SurfaceTextureSymbol t ? "\u221A " + t.SamplingLength : a is CustomTable ct ? "Table " + ct.Title : a.GetType().Name;
                    if (a.Leader.AllNodes != null) foreach (LeaderNode node in a.Leader.AllNodes) g.FillEllipse(brush, ToScreen(node.Position).X - 2, ToScreen(node.Position).Y - 2, 4, 4);
                    g.DrawString(text, Font, brush, at.X - g.MeasureString(text, Font).Width / 2, at.Y - Font.Height / 2);
                }
            }
        }
    }
}
