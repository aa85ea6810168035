namespace Talratra.Testplan.Common.Project.UI
{
    partial class frmProjectParameterDefinition
    {
        private System.ComponentModel.IContainer components = null;

        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal DevExpress.XtraEditors.SimpleButton btnOK;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
        internal DevExpress.XtraEditors.LabelControl lblDisplayName;
        internal DevExpress.XtraEditors.LabelControl lblParameterType;
        internal DevExpress.XtraEditors.LabelControl lblDefaultValue;
        internal DevExpress.XtraEditors.LabelControl lblSourceType;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbParameterType;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbSourceType;
        internal DevExpress.XtraEditors.TextEdit txtDisplayName;
        internal DevExpress.XtraEditors.TextEdit txtDefaultValue;
        internal DevExpress.XtraEditors.LabelControl lblSourceKey;
        internal DevExpress.XtraEditors.TextEdit txtSourceKey;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmProjectParameterDefinition));
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.lblDisplayName = new DevExpress.XtraEditors.LabelControl();
            this.lblParameterType = new DevExpress.XtraEditors.LabelControl();
            this.lblDefaultValue = new DevExpress.XtraEditors.LabelControl();
            this.lblSourceType = new DevExpress.XtraEditors.LabelControl();
            this.cmbParameterType = new DevExpress.XtraEditors.ComboBoxEdit();
            this.cmbSourceType = new DevExpress.XtraEditors.ComboBoxEdit();
            this.txtDisplayName = new DevExpress.XtraEditors.TextEdit();
            this.txtDefaultValue = new DevExpress.XtraEditors.TextEdit();
            this.lblSourceKey = new DevExpress.XtraEditors.LabelControl();
            this.txtSourceKey = new DevExpress.XtraEditors.TextEdit();
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbParameterType.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbSourceType.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDisplayName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDefaultValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSourceKey.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.Controls.Add(this.btnOK, 1, 12);
            this.TableLayoutPanel1.Controls.Add(this.btnCancel, 2, 12);
            this.TableLayoutPanel1.Controls.Add(this.lblDisplayName, 1, 1);
            this.TableLayoutPanel1.Controls.Add(this.lblParameterType, 1, 3);
            this.TableLayoutPanel1.Controls.Add(this.lblDefaultValue, 1, 5);
            this.TableLayoutPanel1.Controls.Add(this.lblSourceType, 1, 7);
            this.TableLayoutPanel1.Controls.Add(this.cmbParameterType, 1, 4);
            this.TableLayoutPanel1.Controls.Add(this.cmbSourceType, 1, 8);
            this.TableLayoutPanel1.Controls.Add(this.txtDisplayName, 1, 2);
            this.TableLayoutPanel1.Controls.Add(this.txtDefaultValue, 1, 6);
            this.TableLayoutPanel1.Controls.Add(this.lblSourceKey, 1, 9);
            this.TableLayoutPanel1.Controls.Add(this.txtSourceKey, 1, 10);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            // 
            // btnCancel
            // 
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            // 
            // lblDisplayName
            // 
            resources.ApplyResources(this.lblDisplayName, "lblDisplayName");
            this.lblDisplayName.Name = "lblDisplayName";
            // 
            // lblParameterType
            // 
            resources.ApplyResources(this.lblParameterType, "lblParameterType");
            this.lblParameterType.Name = "lblParameterType";
            // 
            // lblDefaultValue
            // 
            resources.ApplyResources(this.lblDefaultValue, "lblDefaultValue");
            this.lblDefaultValue.Name = "lblDefaultValue";
            // 
            // lblSourceType
            // 
            resources.ApplyResources(this.lblSourceType, "lblSourceType");
            this.lblSourceType.Name = "lblSourceType";
            // 
            // cmbParameterType
            // 
            resources.ApplyResources(this.cmbParameterType, "cmbParameterType");
            this.TableLayoutPanel1.SetColumnSpan(this.cmbParameterType, 2);
            this.cmbParameterType.Name = "cmbParameterType";
            this.cmbParameterType.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbParameterType.Properties.Buttons"))))});
            this.cmbParameterType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // cmbSourceType
            // 
            resources.ApplyResources(this.cmbSourceType, "cmbSourceType");
            this.TableLayoutPanel1.SetColumnSpan(this.cmbSourceType, 2);
            this.cmbSourceType.Name = "cmbSourceType";
            this.cmbSourceType.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbSourceType.Properties.Buttons"))))});
            this.cmbSourceType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // txtDisplayName
            // 
            resources.ApplyResources(this.txtDisplayName, "txtDisplayName");
            this.TableLayoutPanel1.SetColumnSpan(this.txtDisplayName, 2);
            this.txtDisplayName.Name = "txtDisplayName";
            // 
            // txtDefaultValue
            // 
            resources.ApplyResources(this.txtDefaultValue, "txtDefaultValue");
            this.TableLayoutPanel1.SetColumnSpan(this.txtDefaultValue, 2);
            this.txtDefaultValue.Name = "txtDefaultValue";
            // 
            // lblSourceKey
            // 
            resources.ApplyResources(this.lblSourceKey, "lblSourceKey");
            this.lblSourceKey.Name = "lblSourceKey";
            // 
            // txtSourceKey
            // 
            resources.ApplyResources(this.txtSourceKey, "txtSourceKey");
            this.TableLayoutPanel1.SetColumnSpan(this.txtSourceKey, 2);
            this.txtSourceKey.Name = "txtSourceKey";
            // 
            // frmProjectParameterDefinition
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.TableLayoutPanel1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmProjectParameterDefinition";
            this.TableLayoutPanel1.ResumeLayout(false);
            this.TableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbParameterType.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbSourceType.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDisplayName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDefaultValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSourceKey.Properties)).EndInit();
            this.ResumeLayout(false);
        }
    }

}
