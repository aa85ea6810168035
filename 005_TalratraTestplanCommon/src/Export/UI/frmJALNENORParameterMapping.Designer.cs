namespace Talratra.Testplan.Common.Export.UI
{
    partial class frmJALNENORParameterMapping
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmJALNENORParameterMapping));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.lblExportValue = new DevExpress.XtraEditors.LabelControl();
            this.txtExportValue = new DevExpress.XtraEditors.TextEdit();
            this.lblJALNENORValues = new DevExpress.XtraEditors.LabelControl();
            this.lbJALNENORValues = new DevExpress.XtraEditors.ListBoxControl();
            this.cmbJALNENORValue = new DevExpress.XtraEditors.ComboBoxEdit();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnAdd = new DevExpress.XtraEditors.SimpleButton();
            this.btnDelete = new DevExpress.XtraEditors.SimpleButton();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtExportValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbJALNENORValues)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbJALNENORValue.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.lblExportValue, 1, 1);
            this.tlpMain.Controls.Add(this.txtExportValue, 1, 2);
            this.tlpMain.Controls.Add(this.lblJALNENORValues, 1, 3);
            this.tlpMain.Controls.Add(this.lbJALNENORValues, 1, 4);
            this.tlpMain.Controls.Add(this.cmbJALNENORValue, 3, 4);
            this.tlpMain.Controls.Add(this.btnCancel, 6, 8);
            this.tlpMain.Controls.Add(this.btnAdd, 3, 5);
            this.tlpMain.Controls.Add(this.btnDelete, 4, 5);
            this.tlpMain.Controls.Add(this.btnOK, 1, 8);
            this.tlpMain.Name = "tlpMain";
            // 
            // lblExportValue
            // 
            resources.ApplyResources(this.lblExportValue, "lblExportValue");
            this.lblExportValue.Name = "lblExportValue";
            // 
            // txtExportValue
            // 
            this.tlpMain.SetColumnSpan(this.txtExportValue, 6);
            resources.ApplyResources(this.txtExportValue, "txtExportValue");
            this.txtExportValue.Name = "txtExportValue";
            this.txtExportValue.Properties.ReadOnly = true;
            // 
            // lblJALNENORValues
            // 
            resources.ApplyResources(this.lblJALNENORValues, "lblJALNENORValues");
            this.lblJALNENORValues.Name = "lblJALNENORValues";
            // 
            // lbJALNENORValues
            // 
            resources.ApplyResources(this.lbJALNENORValues, "lbJALNENORValues");
            this.lbJALNENORValues.Name = "lbJALNENORValues";
            this.tlpMain.SetRowSpan(this.lbJALNENORValues, 3);
            // 
            // cmbJALNENORValue
            // 
            this.tlpMain.SetColumnSpan(this.cmbJALNENORValue, 4);
            resources.ApplyResources(this.cmbJALNENORValue, "cmbJALNENORValue");
            this.cmbJALNENORValue.Name = "cmbJALNENORValue";
            this.cmbJALNENORValue.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbJALNENORValue.Properties.Buttons"))))});
            this.cmbJALNENORValue.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            // 
            // btnAdd
            // 
            resources.ApplyResources(this.btnAdd, "btnAdd");
            this.btnAdd.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
            this.btnAdd.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnAdd.Name = "btnAdd";
            // 
            // btnDelete
            // 
            resources.ApplyResources(this.btnDelete, "btnDelete");
            this.btnDelete.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
            this.btnDelete.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnDelete.Name = "btnDelete";
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.tlpMain.SetColumnSpan(this.btnOK, 5);
            this.btnOK.Name = "btnOK";
            // 
            // frmJALNENORParameterMapping
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.Name = "frmJALNENORParameterMapping";
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtExportValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbJALNENORValues)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbJALNENORValue.Properties)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.LabelControl lblExportValue;
        internal DevExpress.XtraEditors.TextEdit txtExportValue;
        internal DevExpress.XtraEditors.LabelControl lblJALNENORValues;
        internal DevExpress.XtraEditors.ListBoxControl lbJALNENORValues;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbJALNENORValue;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
        internal DevExpress.XtraEditors.SimpleButton btnAdd;
        internal DevExpress.XtraEditors.SimpleButton btnOK;
        internal DevExpress.XtraEditors.SimpleButton btnDelete;
    }
}
