namespace Talratra.Testplan.Common.TestStep.UI
{
    partial class uctSurface
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctSurface));
            this.lblRoughnessValue1 = new DevExpress.XtraEditors.LabelControl();
            this.txtRoughnessValue1 = new DevExpress.XtraEditors.TextEdit();
            this.lblRoughnessValue2 = new DevExpress.XtraEditors.LabelControl();
            this.lblProcessNote = new DevExpress.XtraEditors.LabelControl();
            this.lblMachineAllowance = new DevExpress.XtraEditors.LabelControl();
            this.lblDirection = new DevExpress.XtraEditors.LabelControl();
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.lblSurfaceType = new DevExpress.XtraEditors.LabelControl();
            this.cmbSurfaceType = new DevExpress.XtraEditors.ComboBoxEdit();
            this.txtRoughnessValue2 = new DevExpress.XtraEditors.TextEdit();
            this.txtProcessNote = new DevExpress.XtraEditors.TextEdit();
            this.txtMachineAllowance = new DevExpress.XtraEditors.TextEdit();
            this.cmbDirection = new DevExpress.XtraEditors.ComboBoxEdit();
            this.lblPreview = new DevExpress.XtraEditors.LabelControl();
            this.uctPreview = new uctSurfacePreview();
            this.lblRoughnessValue3 = new DevExpress.XtraEditors.LabelControl();
            this.lblRoughnessValue4 = new DevExpress.XtraEditors.LabelControl();
            this.txtRoughnessValue3 = new DevExpress.XtraEditors.TextEdit();
            this.txtRoughnessValue4 = new DevExpress.XtraEditors.TextEdit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRoughnessValue1.Properties)).BeginInit();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbSurfaceType.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRoughnessValue2.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtProcessNote.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMachineAllowance.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDirection.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRoughnessValue3.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRoughnessValue4.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // lblRoughnessValue1
            // 
            resources.ApplyResources(this.lblRoughnessValue1, "lblRoughnessValue1");
            this.lblRoughnessValue1.Name = "lblRoughnessValue1";
            // 
            // txtRoughnessValue1
            // 
            resources.ApplyResources(this.txtRoughnessValue1, "txtRoughnessValue1");
            this.txtRoughnessValue1.Name = "txtRoughnessValue1";
            // 
            // lblRoughnessValue2
            // 
            resources.ApplyResources(this.lblRoughnessValue2, "lblRoughnessValue2");
            this.lblRoughnessValue2.Name = "lblRoughnessValue2";
            // 
            // lblProcessNote
            // 
            this.tlpMain.SetColumnSpan(this.lblProcessNote, 2);
            resources.ApplyResources(this.lblProcessNote, "lblProcessNote");
            this.lblProcessNote.Name = "lblProcessNote";
            // 
            // lblMachineAllowance
            // 
            this.tlpMain.SetColumnSpan(this.lblMachineAllowance, 2);
            resources.ApplyResources(this.lblMachineAllowance, "lblMachineAllowance");
            this.lblMachineAllowance.Name = "lblMachineAllowance";
            // 
            // lblDirection
            // 
            this.tlpMain.SetColumnSpan(this.lblDirection, 2);
            resources.ApplyResources(this.lblDirection, "lblDirection");
            this.lblDirection.Name = "lblDirection";
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.lblSurfaceType, 0, 0);
            this.tlpMain.Controls.Add(this.cmbSurfaceType, 0, 1);
            this.tlpMain.Controls.Add(this.lblRoughnessValue1, 0, 2);
            this.tlpMain.Controls.Add(this.txtRoughnessValue1, 0, 3);
            this.tlpMain.Controls.Add(this.lblRoughnessValue2, 1, 2);
            this.tlpMain.Controls.Add(this.txtRoughnessValue2, 1, 3);
            this.tlpMain.Controls.Add(this.lblProcessNote, 0, 6);
            this.tlpMain.Controls.Add(this.txtProcessNote, 0, 7);
            this.tlpMain.Controls.Add(this.lblMachineAllowance, 0, 8);
            this.tlpMain.Controls.Add(this.txtMachineAllowance, 0, 9);
            this.tlpMain.Controls.Add(this.lblDirection, 0, 10);
            this.tlpMain.Controls.Add(this.cmbDirection, 0, 11);
            this.tlpMain.Controls.Add(this.lblPreview, 0, 12);
            this.tlpMain.Controls.Add(this.uctPreview, 0, 13);
            this.tlpMain.Controls.Add(this.lblRoughnessValue3, 0, 4);
            this.tlpMain.Controls.Add(this.lblRoughnessValue4, 1, 4);
            this.tlpMain.Controls.Add(this.txtRoughnessValue3, 0, 5);
            this.tlpMain.Controls.Add(this.txtRoughnessValue4, 1, 5);
            this.tlpMain.Name = "tlpMain";
            // 
            // lblSurfaceType
            // 
            this.tlpMain.SetColumnSpan(this.lblSurfaceType, 2);
            resources.ApplyResources(this.lblSurfaceType, "lblSurfaceType");
            this.lblSurfaceType.Name = "lblSurfaceType";
            // 
            // cmbSurfaceType
            // 
            this.tlpMain.SetColumnSpan(this.cmbSurfaceType, 2);
            resources.ApplyResources(this.cmbSurfaceType, "cmbSurfaceType");
            this.cmbSurfaceType.Name = "cmbSurfaceType";
            this.cmbSurfaceType.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbSurfaceType.Properties.Buttons"))))});
            this.cmbSurfaceType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            // 
            // txtRoughnessValue2
            // 
            resources.ApplyResources(this.txtRoughnessValue2, "txtRoughnessValue2");
            this.txtRoughnessValue2.Name = "txtRoughnessValue2";
            this.txtRoughnessValue2.Properties.ReadOnly = true;
            // 
            // txtProcessNote
            // 
            this.tlpMain.SetColumnSpan(this.txtProcessNote, 2);
            resources.ApplyResources(this.txtProcessNote, "txtProcessNote");
            this.txtProcessNote.Name = "txtProcessNote";
            // 
            // txtMachineAllowance
            // 
            this.tlpMain.SetColumnSpan(this.txtMachineAllowance, 2);
            resources.ApplyResources(this.txtMachineAllowance, "txtMachineAllowance");
            this.txtMachineAllowance.Name = "txtMachineAllowance";
            // 
            // cmbDirection
            // 
            this.tlpMain.SetColumnSpan(this.cmbDirection, 2);
            resources.ApplyResources(this.cmbDirection, "cmbDirection");
            this.cmbDirection.Name = "cmbDirection";
            this.cmbDirection.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbDirection.Properties.Buttons"))))});
            this.cmbDirection.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            // 
            // lblPreview
            // 
            this.tlpMain.SetColumnSpan(this.lblPreview, 2);
            resources.ApplyResources(this.lblPreview, "lblPreview");
            this.lblPreview.Name = "lblPreview";
            // 
            // uctPreview
            // 
            this.uctPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.tlpMain.SetColumnSpan(this.uctPreview, 2);
            resources.ApplyResources(this.uctPreview, "uctPreview");
            this.uctPreview.Name = "uctPreview";
            this.tlpMain.SetRowSpan(this.uctPreview, 5);
            // 
            // lblRoughnessValue3
            // 
            resources.ApplyResources(this.lblRoughnessValue3, "lblRoughnessValue3");
            this.lblRoughnessValue3.Name = "lblRoughnessValue3";
            // 
            // lblRoughnessValue4
            // 
            resources.ApplyResources(this.lblRoughnessValue4, "lblRoughnessValue4");
            this.lblRoughnessValue4.Name = "lblRoughnessValue4";
            // 
            // txtRoughnessValue3
            // 
            resources.ApplyResources(this.txtRoughnessValue3, "txtRoughnessValue3");
            this.txtRoughnessValue3.Name = "txtRoughnessValue3";
            // 
            // txtRoughnessValue4
            // 
            resources.ApplyResources(this.txtRoughnessValue4, "txtRoughnessValue4");
            this.txtRoughnessValue4.Name = "txtRoughnessValue4";
            this.txtRoughnessValue4.Properties.ReadOnly = true;
            // 
            // uctSurface
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.Name = "uctSurface";
            ((System.ComponentModel.ISupportInitialize)(this.txtRoughnessValue1.Properties)).EndInit();
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbSurfaceType.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRoughnessValue2.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtProcessNote.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMachineAllowance.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDirection.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRoughnessValue3.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRoughnessValue4.Properties)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        internal DevExpress.XtraEditors.LabelControl lblRoughnessValue1;
        internal DevExpress.XtraEditors.TextEdit txtRoughnessValue1;
        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.LabelControl lblSurfaceType;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbSurfaceType;
        internal DevExpress.XtraEditors.LabelControl lblRoughnessValue2;
        internal DevExpress.XtraEditors.TextEdit txtRoughnessValue2;
        internal DevExpress.XtraEditors.LabelControl lblProcessNote;
        internal DevExpress.XtraEditors.TextEdit txtProcessNote;
        internal DevExpress.XtraEditors.LabelControl lblMachineAllowance;
        internal DevExpress.XtraEditors.TextEdit txtMachineAllowance;
        internal DevExpress.XtraEditors.LabelControl lblDirection;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbDirection;
        internal DevExpress.XtraEditors.LabelControl lblPreview;
        internal uctSurfacePreview uctPreview;
        private DevExpress.XtraEditors.LabelControl lblRoughnessValue3;
        private DevExpress.XtraEditors.LabelControl lblRoughnessValue4;
        private DevExpress.XtraEditors.TextEdit txtRoughnessValue3;
        private DevExpress.XtraEditors.TextEdit txtRoughnessValue4;
    }
}
