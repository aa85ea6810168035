/*
 * Lets the user pick a source and a target testplan type from two identical drop-down lists, plus
 * a copy-parameter flag, and exposes the choices as properties. The constructor wires the handlers
 * and then fills both lists. Each selection change reruns UpdateButtonStatus, which enables OK
 * only for two distinct, non-null choices. Callers read SourceTestplan, TargetTestplan and
 * CopyParameter after the dialog closes with OK.
 */
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.TestplanTypes;
using System;
using Ext = Talratra.Testplan.SolidWorks.Properties.Resources;

namespace Talratra.Testplan.SolidWorks.UI
{
    public class FormCopyToLayer : XtraFormExt
    {
        #region Fields (14) 

        private AddInApplication _addInApplication;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel;
        private DevExpress.XtraEditors.LabelControl lblHeader;
        private DevExpress.XtraEditors.LabelControl lblAttention;
        private DevExpress.XtraEditors.LabelControl lblSource;
        private DevExpress.XtraEditors.LabelControl lblTarget;
        private DevExpress.XtraEditors.CheckEdit chkCopyParameter;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraEditors.SimpleButton btnOK;
        private DevExpress.XtraEditors.ComboBoxEdit cmbSource;
        private DevExpress.XtraEditors.ComboBoxEdit cmbTarget;
        private DevExpress.XtraEditors.LabelControl lblCopyParameter;
        private DevExpress.XtraEditors.PictureEdit pbInfo;
        private System.ComponentModel.IContainer components = null;

        #endregion Fields 

        #region Constructors (1) 

        public FormCopyToLayer(SettingsHandler formSettings)
        {
            // Settings handler and window name are assigned before either InitializeComponent call
            // runs.
            _formSettingsHandler = formSettings;
            WINDOWNAME = "FormCopyToLayer";

            base.InitializeComponent();
            this.InitializeComponent();

            this.IconOptions.Image = Ext.logo_16;

            // Handlers are attached after InitializeComponent creates the controls and before the
            // lists are filled, so setting SelectedIndex below already runs UpdateButtonStatus.
            this.cmbSource.SelectedIndexChanged += CmbSource_SelectedIndexChanged;
            this.cmbTarget.SelectedIndexChanged += CmbTarget_SelectedIndexChanged;

            this.btnOK.Click += BtnOK_Click;
            this.btnCancel.Click += BtnCancel_Click;

            // Both lists get the same GetAll result and both start at index 0, so source and
            // target begin identical and OK stays disabled until one of them changes.
            this.cmbSource.Properties.Items.AddRange(TestplanTypeHandler.Instance.GetAll());
            if (this.cmbSource.Properties.Items.Count > 0)
            { this.cmbSource.SelectedIndex = 0; }

            this.cmbTarget.Properties.Items.AddRange(TestplanTypeHandler.Instance.GetAll());
            if (this.cmbTarget.Properties.Items.Count > 0)
            { this.cmbTarget.SelectedIndex = 0; }

            // Covers empty lists, where no SelectedIndex was set and no change event fired; with
            // nothing selected, OK stays disabled.
            UpdateButtonStatus();
        }

        #endregion Constructors 

        #region Properties (3) 

        /// <summary>
        /// Direct cast that yields null when nothing is selected; because OK needs both selections,
        /// a caller reading this after DialogResult.OK gets a value for both properties.
        /// </summary>
        public TestplanType SourceTestplan
        { get { return (TestplanType)this.cmbSource.SelectedItem; } }

        public TestplanType TargetTestplan
        { get { return (TestplanType)this.cmbTarget.SelectedItem; } }

        public bool CopyParameter
        { get { return this.chkCopyParameter.Checked; } }

        #endregion Properties 

        #region Methods (7) 

        private void BtnOK_Click(object sender, EventArgs e)
        {
            this.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.Close();
        }

        private void CmbTarget_SelectedIndexChanged(object sender, EventArgs e)
        { UpdateButtonStatus(); }

        private void CmbSource_SelectedIndexChanged(object sender, EventArgs e)
        { UpdateButtonStatus(); }

        private void UpdateButtonStatus()
        {
            // Disabled first, so every early return below leaves OK off.
            this.btnOK.Enabled = false;

            TestplanType sourceType = this.cmbSource.SelectedItem as TestplanType;
            TestplanType targetType = this.cmbTarget.SelectedItem as TestplanType;

            if (sourceType == null)
            { return; }
            if (targetType == null)
            { return; }

            // Choosing the same type as both source and target keeps OK disabled.
            if (sourceType == targetType)
            { return; }

            this.btnOK.Enabled = true;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer-generated layout whose texts and positions come from the form's resources; both
        /// combo boxes disable text entry, so only listed types can be chosen.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormCopyToLayer));
            this.tableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.pbInfo = new DevExpress.XtraEditors.PictureEdit();
            this.lblHeader = new DevExpress.XtraEditors.LabelControl();
            this.lblAttention = new DevExpress.XtraEditors.LabelControl();
            this.lblSource = new DevExpress.XtraEditors.LabelControl();
            this.lblTarget = new DevExpress.XtraEditors.LabelControl();
            this.chkCopyParameter = new DevExpress.XtraEditors.CheckEdit();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.cmbSource = new DevExpress.XtraEditors.ComboBoxEdit();
            this.cmbTarget = new DevExpress.XtraEditors.ComboBoxEdit();
            this.lblCopyParameter = new DevExpress.XtraEditors.LabelControl();
            this.tableLayoutPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkCopyParameter.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbSource.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTarget.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pbInfo.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // tableLayoutPanel
            // 
            resources.ApplyResources(this.tableLayoutPanel, "tableLayoutPanel");
            this.tableLayoutPanel.Controls.Add(this.lblHeader, 2, 1);
            this.tableLayoutPanel.Controls.Add(this.lblAttention, 2, 3);
            this.tableLayoutPanel.Controls.Add(this.lblSource, 1, 5);
            this.tableLayoutPanel.Controls.Add(this.lblTarget, 1, 6);
            this.tableLayoutPanel.Controls.Add(this.chkCopyParameter, 3, 7);
            this.tableLayoutPanel.Controls.Add(this.btnCancel, 4, 9);
            this.tableLayoutPanel.Controls.Add(this.btnOK, 3, 9);
            this.tableLayoutPanel.Controls.Add(this.cmbSource, 3, 5);
            this.tableLayoutPanel.Controls.Add(this.cmbTarget, 3, 6);
            this.tableLayoutPanel.Controls.Add(this.lblCopyParameter, 1, 7);
            this.tableLayoutPanel.Controls.Add(this.pbInfo, 1, 1);
            this.tableLayoutPanel.Name = "tableLayoutPanel";
            // 
            // lblHeader
            // 
            this.tableLayoutPanel.SetColumnSpan(this.lblHeader, 3);
            resources.ApplyResources(this.lblHeader, "lblHeader");
            this.lblHeader.Name = "lblHeader";
            // 
            // lblAttention
            // 
            this.tableLayoutPanel.SetColumnSpan(this.lblAttention, 3);
            resources.ApplyResources(this.lblAttention, "lblAttention");
            this.lblAttention.Name = "lblAttention";
            // 
            // lblSource
            // 
            this.tableLayoutPanel.SetColumnSpan(this.lblSource, 2);
            resources.ApplyResources(this.lblSource, "lblSource");
            this.lblSource.Name = "lblSource";
            // 
            // lblTarget
            // 
            this.tableLayoutPanel.SetColumnSpan(this.lblTarget, 2);
            resources.ApplyResources(this.lblTarget, "lblTarget");
            this.lblTarget.Name = "lblTarget";
            // 
            // chkCopyParameter
            // 
            resources.ApplyResources(this.chkCopyParameter, "chkCopyParameter");
            this.chkCopyParameter.Name = "chkCopyParameter";
            this.chkCopyParameter.Properties.AllowFocused = false;
            this.chkCopyParameter.Properties.Caption = resources.GetString("chkCopyParameter.Properties.Caption");
            // 
            // btnCancel
            // 
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            // 
            // cmbSource
            // 
            this.tableLayoutPanel.SetColumnSpan(this.cmbSource, 2);
            resources.ApplyResources(this.cmbSource, "cmbSource");
            this.cmbSource.Name = "cmbSource";
            this.cmbSource.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbSource.Properties.Buttons"))))});
            this.cmbSource.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // cmbTarget
            // 
            this.tableLayoutPanel.SetColumnSpan(this.cmbTarget, 2);
            resources.ApplyResources(this.cmbTarget, "cmbTarget");
            this.cmbTarget.Name = "cmbTarget";
            this.cmbTarget.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbTarget.Properties.Buttons"))))});
            this.cmbTarget.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // lblCopyParameter
            // 
            this.tableLayoutPanel.SetColumnSpan(this.lblCopyParameter, 2);
            resources.ApplyResources(this.lblCopyParameter, "lblCopyParameter");
            this.lblCopyParameter.Name = "lblCopyParameter";
            // 
            // pbInfo
            // 
            resources.ApplyResources(this.pbInfo, "pbInfo");
            this.pbInfo.EditValue = global::Talratra.Testplan.SolidWorks.Properties.Resources.info_32;
            this.pbInfo.Name = "pbInfo";
            this.pbInfo.Properties.Appearance.BackColor = System.Drawing.SystemColors.Control;
            this.pbInfo.Properties.Appearance.Options.UseBackColor = true;
            this.pbInfo.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto;
            this.tableLayoutPanel.SetRowSpan(this.pbInfo, 3);
            // 
            // FormCopyToLayer
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tableLayoutPanel);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FormCopyToLayer";
            this.tableLayoutPanel.ResumeLayout(false);
            this.tableLayoutPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkCopyParameter.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbSource.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTarget.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pbInfo.Properties)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion Methods 
    }
}
