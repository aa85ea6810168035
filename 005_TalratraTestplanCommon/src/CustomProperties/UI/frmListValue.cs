/*
 * Dialog for editing a list value's display name. Init copies the current name into the text box,
 * and after the dialog closes with OK the caller reads the edited text back through DisplayName.
 * OK is enabled only while the text box is non-empty.
 */
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using System;
using System.Windows.Forms;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.CustomProperties.UI
  {
  public partial class frmListValue : XtraFormExt
    {
    public frmListValue(SettingsHandler formSettings)
      {
      _formSettingsHandler = formSettings;

      WINDOWNAME = "FormListValue";
      base.InitializeComponent();
      InitializeComponent();
      this.Icon = Resources.logo;

      // Handlers are wired after InitializeComponent has created the controls.
      txtDisplayText.TextChanged += this.TxtDisplayText_TextChanged;
      btnCancel.Click += this.BtnCancel_Click;
      btnOk.Click += this.BtnOk_Click;
      }


    public String DisplayName
      {
      // Returns the raw edited text and does not update any ListValueDefinition.
      get { return txtDisplayText.Text; }
      }


    public void Init(ListValueDefinition value)
      {
      // Setting Text raises TextChanged when the value differs, so the OK state follows the
      // initial name.
      txtDisplayText.Text = value.DisplayName;
      }


    private void BtnOk_Click(Object sender, EventArgs e)
      {
      this.DialogResult = DialogResult.OK;
      this.Close();
      }


    private void BtnCancel_Click(Object sender, EventArgs e)
      {
      this.DialogResult = DialogResult.Cancel;
      this.Close();
      }


    private void TxtDisplayText_TextChanged(Object sender, EventArgs e)
      {
      // An empty box disables OK, while a single space has length 1 and still enables it.
      btnOk.Enabled = txtDisplayText.Text.Length > 0;
      }
    }
  }
