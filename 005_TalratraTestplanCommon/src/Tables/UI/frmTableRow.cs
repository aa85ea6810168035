/*
 * A dialog for editing one table row definition: a header flag, a value text and a column
 * alignment. The constructor fills the alignment combo from ColumnAlignmentInfo.GetList and
 * preselects its first entry. Init can then prefill all three controls from an existing
 * RowDefinitionInfo. The Header, Values and ColumnAlignment properties read the controls at the
 * moment they are called, so the caller reads them after the dialog has closed with
 * DialogResult.OK.
 */
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Tables.Settings;
using System;
using System.Windows.Forms;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.Tables.UI
{
    public partial class frmTableRow
    {

        public frmTableRow(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.TableRow";
            base.InitializeComponent();
            InitializeComponent();

            this.Icon = Properties.Resources.logo;

            // The first entry becomes the default, so ColumnAlignment has a selected item even
            // when Init is never called.
            cmbAlignment.Properties.Items.AddRange(ColumnAlignmentInfo.GetList());
            if (cmbAlignment.Properties.Items.Count > 0)
            {
                cmbAlignment.SelectedIndex = 0;
            }

            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
        }

        public void Init(RowDefinitionInfo rowDefinition)
        {
            chkHeader.Checked = rowDefinition.Header;
            txtValue.Text = rowDefinition.Values;
            // The alignment is chosen through ColumnAlignmentInfo.GetByType, so SelectedItem must
            // match an object from the list added in the constructor.
            cmbAlignment.SelectedItem = ColumnAlignmentInfo.GetByType(rowDefinition.Alignment);
        }

        public bool Header => chkHeader.Checked;

        public string Values => txtValue.Text;

        public EnumColumnAlignment ColumnAlignment => (cmbAlignment.SelectedItem as ColumnAlignmentInfo).AlignmentType;

        private void BtnOK_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.OK;
            Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }
    }
}
