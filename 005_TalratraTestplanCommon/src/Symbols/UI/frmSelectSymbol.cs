using System;
using System.Drawing;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Forms.Settings;

namespace Talratra.Testplan.Common.Symbols.UI
{
    public partial class frmSelectSymbol : XtraFormExt
    {
        /// <summary>
        /// DE: Erstellt ein neues SelectSymbol-Fenster mit den angegebenen Einstellungen.
        /// EN: Creates a new SelectSymbol window with the specified settings.
        /// </summary>
        /// <param name="formSettings">
        /// DE: Speicherort für gespeicherte Fenster-Einstellungen.
        /// EN: Storage location for saved window settings.
        /// </param>
        public frmSelectSymbol(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            // WINDOWNAME is set before base.InitializeComponent, which may rely on it.
            WINDOWNAME = "Testplan.SelectSymbol";
            base.InitializeComponent();
            InitializeComponent();
            IconOptions.Icon = Properties.Resources.logo;

            // Buttons show the symbol text in this font; if it is not installed, Windows Forms
            // substitutes a default font and the glyphs may not display as symbols.
            _symbolFont = new Font("Y14.5M-2009", 10);
        }

        private Font _symbolFont;
        private SymbolInfo _selectedSymbol;
        /// <summary>
        /// DE: Das ausgewählte Symbol.
        /// EN: The selected symbol.
        /// </summary>
        public SymbolInfo SelectedSymbol { get; private set; }

        /// <summary>
        /// Each call appends buttons; calling it again duplicates the grid.
        /// </summary>
        public void Init(System.Collections.Generic.List<SymbolInfo> _symbols)
        {
            foreach (SymbolInfo symbol in _symbols)
            {
                Button btn = new Button();
                btn.FlatStyle = FlatStyle.Flat;
                btn.Font = _symbolFont;
                btn.Size = new Size(30, 30);
                btn.Text = symbol.Value;
                // The Tag holds the SymbolInfo so the click handler can recover which symbol was
                // picked.
                btn.Tag = symbol;
                flowMain.Controls.Add(btn);
                btn.Click += Symbol_Click;
            }
        }

        private void Symbol_Click(object sender, EventArgs e)
        {
            SelectedSymbol = ((Button)sender).Tag as SymbolInfo;
            // Setting DialogResult lets ShowDialog return OK; closing by other means leaves
            // SelectedSymbol null.
            DialogResult = DialogResult.OK;
            Close();
        }
    }
}
