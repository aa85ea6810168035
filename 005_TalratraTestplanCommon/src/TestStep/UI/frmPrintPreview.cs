/*
 * Shows a print preview in which each link of a DevExpress printing system becomes one page
 * holding a snapshot of the link's control. Init wires a PrintDocument whose events share the
 * _page counter. BeginPrint resets it, QueryPageSettings chooses landscape for the page about to
 * print, and PrintPage draws that page and advances the counter.
 */
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using DevExpress.XtraPrinting;
using Talratra.Settings.Forms;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.TestStep.UI
{
    /// <summary>
    /// Print preview of the printing system's links: each link's control is drawn on its own
    /// page, scaled to the page width, landscape when the link asks for it.
    /// </summary>
    public class frmPrintPreview : XtraFormExt
    {
        private readonly PrintPreviewControl _preview = new PrintPreviewControl { Dock = DockStyle.Fill, Name = "printPreview" };
        private PrintingSystem _printingSystem;
        /// <summary>
        /// Index of the link being printed, reset at the start of every print run.
        /// </summary>
        private int _page;

        public frmPrintPreview(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.PrintPreview";
            base.InitializeComponent();
            Text = "Print preview";
            Icon = Properties.Resources.logo;
            ClientSize = new Size(800, 600);
            Controls.Add(_preview);
        }

        public void Init(PrintingSystem printingSystem)
        {
            _printingSystem = printingSystem;
            var document = new PrintDocument();
            document.BeginPrint += (s, e) => _page = 0;
            // Runs before each page, so it reads the same _page that PrintPage then uses.
            document.QueryPageSettings += (s, e) => e.PageSettings.Landscape = _page < _printingSystem.Links.Count && _printingSystem.Links[_page].Landscape;
            document.PrintPage += PrintPage;
            _preview.Document = document;
        }

        private void PrintPage(object sender, PrintPageEventArgs e)
        {
            // A link whose component is not a Control, or whose control has zero size, still takes
            // a page but leaves it blank.
            if (_page < _printingSystem.Links.Count && _printingSystem.Links[_page].Component is Control control && control.Width > 0 && control.Height > 0)
            {
                using (var bitmap = new Bitmap(control.Width, control.Height))
                {
                    control.DrawToBitmap(bitmap, new Rectangle(Point.Empty, control.Size));
                    // The scale only shrinks: a 1600-wide control in an 800-wide margin area
                    // scales by 0.5, and a narrower one is drawn at 1.
                    float scale = System.Math.Min(1f, (float)e.MarginBounds.Width / bitmap.Width);
                    e.Graphics.DrawImage(bitmap, e.MarginBounds.Left, e.MarginBounds.Top, bitmap.Width * scale, bitmap.Height * scale);
                }
            }
            _page++;
            e.HasMorePages = _page < _printingSystem.Links.Count;
        }
    }
}
