/*
 * A small fixed-size dialog with one drop-down of test step types and OK/Cancel buttons. The
 * buttons carry their DialogResult, so clicking either one closes the modal dialog with that
 * result. The caller reads SelectedTestStepType after OK.
 */
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.SolidWorks.Properties;

namespace Talratra.Testplan.SolidWorks.UI
{
    /// <summary>
    /// Asks for the type of the test step behind a free stamp.
    /// </summary>
    [ComVisible(false)]
    public class frmSelectTestStepType : XtraFormExt
    {
        private readonly ComboBox cmbTestStepType = new ComboBox { Dock = DockStyle.Top, DropDownStyle = ComboBoxStyle.DropDownList };

        public frmSelectTestStepType(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "FormSelectTestStepType";
            base.InitializeComponent();
            Text = Resources.Command_CreateFree_Name;
            Icon = Resources.logo;
            ClientSize = new Size(300, 80);
            FormBorderStyle = FormBorderStyle.FixedDialog;

            var btnOK = new Button { Text = "OK", DialogResult = DialogResult.OK, AutoSize = true };
            var btnCancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, AutoSize = true };
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, AutoSize = true };
            buttons.Controls.Add(btnCancel);
            buttons.Controls.Add(btnOK);
            Controls.Add(buttons);
            Controls.Add(cmbTestStepType);
            AcceptButton = btnOK;
            CancelButton = btnCancel;

            cmbTestStepType.Items.AddRange(TestStepTypeInfo.GetList().ToArray());
            // Preselecting the first entry means the getter always finds an item when the list is
            // non-empty. An empty list would make this assignment throw.
            cmbTestStepType.SelectedIndex = 0;
        }

        public EnumTestStepType SelectedTestStepType
        {
            // The combo box holds only TestStepTypeInfo objects, so this cast holds.
            get { return ((TestStepTypeInfo)cmbTestStepType.SelectedItem).TestStepType; }
        }
    }
}
