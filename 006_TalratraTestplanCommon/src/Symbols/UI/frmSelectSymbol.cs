/*
 * Shows a dialog of symbol buttons: Init adds one button for each entry it is given, and a click
 * stores that entry in SelectedSymbol, sets DialogResult to OK and closes the form.
 */
namespace Talratra.Testplan.Common.Symbols.UI
{
    using Talratra.Settings.Forms;
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Windows.Forms;

    public partial class frmSelectSymbol : XtraFormExt
    {
        private Font _symbolFont;
        private SymbolInfo _selectedSymbol;

        #region Constructor
        public frmSelectSymbol(Forms.Settings.SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.SelectSymbol";
            // The base form's layout is set up before this form's own designer code adds flowMain.
            base.InitializeComponent();
            InitializeComponent();
            this.IconOptions.Icon = Properties.Resources.logo;

            // All buttons share one font instance, which is released when the form is disposed.
            _symbolFont = new Font("Y14.5M-2009", 10);
            Disposed += (sender, e) => _symbolFont.Dispose();
        }

        #endregion

        #region Properties
        public SymbolInfo SelectedSymbol { get; private set; }

        #endregion

        #region Public methods

        /// <summary>
        /// Each button shows the entry's Value and keeps the entry in Tag for the click handler;
        /// buttons are appended, so a second call adds another set.
        /// </summary>
        public void Init(List<SymbolInfo> _symbols) {
            foreach (var symbol in _symbols) {
                var b = new Button();
                b.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
                b.Font = _symbolFont;
                b.Size = new Size(30, 30);
                b.Text = symbol.Value;
                b.Tag = symbol;
                this.flowMain.Controls.Add(b);
                b.Click += Symbol_Click;
            }
        }

        #endregion

        #region Private Methods

        private void Symbol_Click(object sender, EventArgs e) {
            this.SelectedSymbol = ((Button)sender).Tag as SymbolInfo;
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        #endregion
    }
}
