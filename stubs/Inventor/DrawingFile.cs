// Stand-in for the Autodesk Inventor API: the drawing file (a small XML file of the stand-in's own, attributes
// included) and the PDF output (a plain PDF that lists each sheet's annotations; nothing is rendered).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml.Linq;

namespace Inventor
{
    public static class DrawingFile
    {
        public static DrawingDocument Load(string fileName)
        {
            var root = XElement.Load(fileName);
            var d = (DrawingDocument)InvObject.FromXml(root, null);
            d.FullFileName = Path.GetFullPath(fileName);
            return d;
        }

        public static void Save(Document d, string fileName)
        {
            var x = d.ToXml();
            x.Attribute("FullFileName")?.Remove();
            using (var w = System.Xml.XmlWriter.Create(fileName, new System.Xml.XmlWriterSettings { Indent = true, Encoding = new UTF8Encoding(false) }))
                x.Save(w);
            File.AppendAllText(fileName, "\n");
        }
    }

    internal static class PdfWriter
    {
        static string Describe(InvObject o)
        {
            var parts = new List<string> { o.GetType().Name };
            foreach (var k in new[] { "Name", "Definition", "Text", "FormattedHoleThreadNote", "FormattedChamferNote", "Title", "Prompts" })
                if (o.S(k) != "") parts.Add(o.S(k).Replace("\n", " / "));
            if (o is DrawingDimension d && d.Tolerance.Shown != "") parts.Add(d.Tolerance.Shown.Trim());
            if (o is FeatureControlFrame f)
                parts.AddRange(f.Of<FeatureControlFrameRow>().Select(r => r.GeometricCharacteristic + " " + r.Tolerance + " " + r.DatumOne));
            if (o is SurfaceTextureSymbol s) parts.Add(s.SurfaceTextureType + " " + s.SamplingLength);
            var p = o.Pt("Position");
            if (p != null) parts.Add(string.Format(CultureInfo.InvariantCulture, "at ({0:0.##}, {1:0.##})", p.X, p.Y));
            return string.Join("  ", parts);
        }

        /// <summary>
        /// Characters above 255 become '?', so text outside Latin-1 is lost in this PDF, unlike
        /// Inventor's PDF export.
        /// </summary>
        static string Esc(string s) => new string(s.Select(c => c < 256 ? c : '?').ToArray()).Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)");

        public static void Write(DrawingDocument doc, string fileName)
        {
            var layers = doc.Of<Layer>().Where(l => !l.Visible).Select(l => l.Name).ToList();
            var pages = doc.Of<Sheet>().Select(sheet =>
            {
                var lines = new List<string> { doc.DisplayName + " - " + sheet.Name };
                lines.AddRange(sheet.Kids.Where(k => !(k is AttributeSet) && !layers.Contains(k.S("Layer"))).Select(Describe));
                return lines;
            }).ToList();
            var objs = new List<string> { "<< /Type /Catalog /Pages 2 0 R >>", null, "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>" };
            var kids = new List<string>();
            foreach (var lines in pages)
            {
                var sb = new StringBuilder("BT /F1 9 Tf 40 800 Td 12 TL\n");
                // Each sheet's page holds at most 64 lines, counting the heading line, and later
                // annotations are dropped; Inventor's PDF export draws the whole sheet.
                foreach (var l in lines.Take(64)) sb.Append("(" + Esc(l) + ") Tj T*\n");
                sb.Append("ET");
                objs.Add("<< /Length " + sb.Length + " >>\nstream\n" + sb + "\nendstream");
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " + objs.Count + " 0 R >>");
                kids.Add(objs.Count + " 0 R");
            }
            objs[1] = "<< /Type /Pages /Kids [" + string.Join(" ", kids) + "] /Count " + kids.Count + " >>";
            var pdf = new StringBuilder("%PDF-1.4\n");
            var offsets = new List<int>();
            for (int i = 0; i < objs.Count; i++)
            {
                offsets.Add(pdf.Length);
                pdf.Append(i + 1).Append(" 0 obj\n").Append(objs[i]).Append("\nendobj\n");
            }
            var xref = pdf.Length;
            pdf.Append("xref\n0 ").Append(objs.Count + 1).Append("\n0000000000 65535 f \n");
            foreach (var o in offsets) pdf.Append(o.ToString("D10")).Append(" 00000 n \n");
            pdf.Append("trailer\n<< /Size ").Append(objs.Count + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
            File.WriteAllBytes(fileName, Encoding.GetEncoding(28591).GetBytes(pdf.ToString()));
        }
    }
}
