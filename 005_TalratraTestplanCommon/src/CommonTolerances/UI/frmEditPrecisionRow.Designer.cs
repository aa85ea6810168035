namespace Talratra.Testplan.Common.CommonTolerances.UI
{
    partial class frmEditPrecisionRow
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose ( bool disposing )
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent ()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmEditPrecisionRow));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.lblPrecision = new DevExpress.XtraEditors.LabelControl();
            this.lblDeviation = new DevExpress.XtraEditors.LabelControl();
            this.numPrecision = new DevExpress.XtraEditors.SpinEdit();
            this.numDeviation = new DevExpress.XtraEditors.SpinEdit();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numPrecision.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numDeviation.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.lblPrecision, 1, 1);
            this.tlpMain.Controls.Add(this.lblDeviation, 1, 2);
            this.tlpMain.Controls.Add(this.numPrecision, 2, 1);
            this.tlpMain.Controls.Add(this.numDeviation, 2, 2);
            this.tlpMain.Controls.Add(this.btnCancel, 3, 4);
            this.tlpMain.Controls.Add(this.btnOK, 2, 4);
            this.tlpMain.Name = "tlpMain";
            // 
            // lblPrecision
            // 
            resources.ApplyResources(this.lblPrecision, "lblPrecision");
            this.lblPrecision.Name = "lblPrecision";
            // 
            // lblDeviation
            // 
            resources.ApplyResources(this.lblDeviation, "lblDeviation");
            this.lblDeviation.Name = "lblDeviation";
            // 
            // numPrecision
            // 
            this.tlpMain.SetColumnSpan(this.numPrecision, 2);
            resources.ApplyResources(this.numPrecision, "numPrecision");
            this.numPrecision.Name = "numPrecision";
            this.numPrecision.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
            this.numPrecision.Properties.DisplayFormat.FormatString = "n0";
            this.numPrecision.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.numPrecision.Properties.EditFormat.FormatString = "n0";
            this.numPrecision.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.numPrecision.Properties.IsFloatValue = false;
            this.numPrecision.Properties.Mask.EditMask = resources.GetString("numPrecision.Properties.Mask.EditMask");
            this.numPrecision.Properties.MaxValue = new decimal(new int[] {
            10000,
            0,
            0,
            0});
            // 
            // numDeviation
            // 
            this.tlpMain.SetColumnSpan(this.numDeviation, 2);
            resources.ApplyResources(this.numDeviation, "numDeviation");
            this.numDeviation.Name = "numDeviation";
            this.numDeviation.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
            this.numDeviation.Properties.DisplayFormat.FormatString = "####0.########";
            this.numDeviation.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.numDeviation.Properties.EditFormat.FormatString = "####0.########";
            this.numDeviation.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.numDeviation.Properties.Mask.EditMask = resources.GetString("numDeviation.Properties.Mask.EditMask");
            this.numDeviation.Properties.Mask.UseMaskAsDisplayFormat = ((bool)(resources.GetObject("numDeviation.Properties.Mask.UseMaskAsDisplayFormat")));
            this.numDeviation.Properties.MaxValue = new decimal(new int[] {
            10000,
            0,
            0,
            0});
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
            // frmEditPrecisionRow
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmEditPrecisionRow";
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numPrecision.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numDeviation.Properties)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.LabelControl lblPrecision;
        internal DevExpress.XtraEditors.LabelControl lblDeviation;
        internal DevExpress.XtraEditors.SpinEdit numPrecision;
        internal DevExpress.XtraEditors.SpinEdit numDeviation;
        internal DevExpress.XtraEditors.SimpleButton btnOK;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
    }
}
