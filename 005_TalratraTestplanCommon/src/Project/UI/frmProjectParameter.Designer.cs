namespace Talratra.Testplan.Common.Project.UI
{
    partial class frmProjectParameter
    {
        private System.ComponentModel.IContainer components = null;

        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
        internal DevExpress.XtraEditors.SimpleButton btnOK;
        internal uctProjectParameterEditor uctProjectParameters;
        internal DevExpress.XtraEditors.SimpleButton btnRefresh;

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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmProjectParameter));
            TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            btnCancel = new DevExpress.XtraEditors.SimpleButton();
            btnOK = new DevExpress.XtraEditors.SimpleButton();
            uctProjectParameters = new uctProjectParameterEditor();
            btnRefresh = new DevExpress.XtraEditors.SimpleButton();
            TableLayoutPanel1.SuspendLayout();
            SuspendLayout();
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1");
            TableLayoutPanel1.Controls.Add(btnCancel, 3, 3);
            TableLayoutPanel1.Controls.Add(btnOK, 2, 3);
            TableLayoutPanel1.Controls.Add(uctProjectParameters, 1, 1);
            TableLayoutPanel1.Controls.Add(btnRefresh, 1, 3);
            TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // btnCancel
            // 
            resources.ApplyResources(btnCancel, "btnCancel");
            btnCancel.Name = "btnCancel";
            // 
            // btnOK
            // 
            resources.ApplyResources(btnOK, "btnOK");
            btnOK.Name = "btnOK";
            // 
            // uctProjectParameters
            // 
            resources.ApplyResources(uctProjectParameters, "uctProjectParameters");
            TableLayoutPanel1.SetColumnSpan(uctProjectParameters, 3);
            uctProjectParameters.Name = "uctProjectParameters";
            // 
            // btnRefresh
            // 
            resources.ApplyResources(btnRefresh, "btnRefresh");
            btnRefresh.ImageOptions.Image = Testplan.Common.Properties.Resources.refresh_16;
            btnRefresh.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            btnRefresh.Name = "btnRefresh";
            // 
            // frmProjectParameter
            // 
            resources.ApplyResources(this, "$this");
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            Controls.Add(TableLayoutPanel1);
            Name = "frmProjectParameter";
            TableLayoutPanel1.ResumeLayout(false);
            ResumeLayout(false);
        }
    }

}
