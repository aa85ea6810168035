/*
 * Dialog for creating or editing a parameter definition: display name, type, default value, source
 * type and source key. Init loads an existing definition into the controls. The read-only
 * properties return what the user entered, so callers read them after the dialog closes with OK.
 * OK is enabled only when a display name is present, and it is refused while the default value
 * does not parse for the chosen type. Choosing a source type whose key is not -1 disables and
 * empties the source-key box.
 */
using System;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.Project.UI
{
    public partial class frmProjectParameterDefinition : XtraFormExt
    {
        public frmProjectParameterDefinition(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;

            WINDOWNAME = "Testplan.ProjectParameterDefinition";

            base.InitializeComponent();
            this.InitializeComponent();

            this.Icon = Testplan.Common.Properties.Resources.logo;

            // Both combos start on their first entry. The SelectedIndexChanged and TextChanged
            // handlers are attached afterwards, so they do not run for these initial selections.
            cmbParameterType.Properties.Items.AddRange(ParameterTypeInfo.Types);
            cmbParameterType.SelectedIndex = 0;

            cmbSourceType.Properties.Items.AddRange(SourceTypeInfo.Types);
            cmbSourceType.SelectedIndex = 0;

            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;

            this.cmbSourceType.SelectedIndexChanged += this.CmbSourceType_SelectedIndexChanged;
            this.txtDisplayName.TextChanged += this.TxtDisplayName_TextChanged;
        }

        public void Init(ParameterDefinition parameterDefinition)
        {
            txtDisplayName.Text = parameterDefinition.DisplayName;
            txtDefaultValue.Text = parameterDefinition.DefaultValue;
            // The source key is set before the source type, because selecting a source type whose
            // Key is not -1 clears the key box again.
            txtSourceKey.Text = parameterDefinition.SourceKey;
            cmbParameterType.SelectedItem = ParameterTypeInfo.GetByType(parameterDefinition.ParameterType);
            cmbSourceType.SelectedItem = parameterDefinition.SourceType;
        }

        public new string DisplayName
        {
            get { return txtDisplayName.Text; }
        }

        public string DefaultValue
        {
            get { return txtDefaultValue.Text; }
        }

        public string SourceKey
        {
            get { return txtSourceKey.Text; }
        }

        public EnumParameterType ParameterType
        {
            get
            {
                // Casts the selected entry to ParameterTypeInfo. The combo is filled only from
                // ParameterTypeInfo.Types, and its text editor is disabled.
                return (cmbParameterType.SelectedItem as ParameterTypeInfo).ParameterType;
            }
        }

        public SourceTypeInfo SourceType
        {
            get
            {
                return (SourceTypeInfo)cmbSourceType.SelectedItem;
            }
        }

        private bool ValidateDefaultValue()
        {
            bool bResult = true;

            // A blank or whitespace-only default is always accepted. Double and Integer are both
            // checked with Double.TryParse, so "2.5" passes for an Integer parameter. Bool accepts
            // only text that Boolean.TryParse understands, such as "true" or "False". Date and the
            // other types are not checked.
            if (txtDefaultValue.Text.Trim() != "")
            {
                switch ((cmbParameterType.SelectedItem as ParameterTypeInfo).ParameterType)
                {
                    case EnumParameterType.Double:
                    case EnumParameterType.Integer:
                        double dTmp;
                        bResult = (Double.TryParse(txtDefaultValue.Text, out dTmp));
                        break;
                    case EnumParameterType.Bool:
                        bool bTmp;
                        bResult = Boolean.TryParse(txtDefaultValue.Text, out bTmp);
                        break;
                }
            }

            if (!bResult)
            {
                DevExpress.XtraEditors.XtraMessageBox.Show(Testplan.Common.Properties.Resources.Msg_Error_InvalidDefaultValue, Testplan.Common.Properties.Resources.Msg_TitleError, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }

            return bResult;
        }

        private void BtnOK_Click(object sender, EventArgs e)
        {
            // When the check fails, the error message has already been shown and the dialog stays
            // open.
            if (!ValidateDefaultValue())
            {
                return;
            }

            this.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.Close();
        }

        private void CmbSourceType_SelectedIndexChanged(object sender, EventArgs e)
        {
            var selectedItem = this.cmbSourceType.SelectedItem as SourceTypeInfo;
            if (selectedItem == null)
            {
                return;
            }

            // Key -1 allows free entry of a source key. Any other source type disables the box and
            // empties it.
            var enabled = selectedItem.Key == -1;
            this.txtSourceKey.Enabled = enabled;
            if (!enabled)
            {
                this.txtSourceKey.Text = "";
            }
        }

        private void TxtDisplayName_TextChanged(object sender, EventArgs e)
        {
            this.UpdateButtonStatus();
        }

        private void UpdateButtonStatus()
        {
            // Whitespace counts as text here, so a name of " " enables OK.
            this.btnOK.Enabled = this.txtDisplayName.Text.Length > 0;
        }
    }
}
