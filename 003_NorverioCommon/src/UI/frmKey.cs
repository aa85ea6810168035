/*
 * Dialog that collects a license key; Init sets the icon and title from Settings, and the caller
 * reads Key after an OK result.
 */
using System;
using System.Windows.Forms;
using Norverio.Common.Properties;

namespace Norverio.Common.UI
{
    public partial class frmKey : Form
    {
        private Settings _settings;

        public frmKey()
        {
            InitializeComponent();
            txtKey.TextChanged += TxtKey_TextChanged;
        }

        /// <summary>
        /// Must run before the form is shown; a null settings throws on the Icon line.
        /// </summary>
        public void Init(Settings settings)
        {
            _settings = settings;
            Icon = _settings.ApplicationIcon;
            Text = _settings.ApplicationName + " - " + Resources.Title_Key;
        }

        /// <summary>
        /// Returns the raw text, untrimmed.
        /// </summary>
        public string Key => txtKey.Text;

        private void TxtKey_TextChanged(object sender, EventArgs e)
        {
            // OK is enabled for any non-empty text, including whitespace only.
            btnOK.Enabled = txtKey.Text.Length > 0;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.OK;
            Close();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }


    }
}
