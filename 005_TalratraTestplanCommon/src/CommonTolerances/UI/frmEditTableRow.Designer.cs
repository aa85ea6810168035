namespace Talratra.Testplan.Common.CommonTolerances.UI
{
    partial class frmEditTableRow
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmEditTableRow));
            tlpMain = new System.Windows.Forms.TableLayoutPanel();
            lblMinValue = new DevExpress.XtraEditors.LabelControl();
            lblMaxValue = new DevExpress.XtraEditors.LabelControl();
            lblDeviation = new DevExpress.XtraEditors.LabelControl();
            numMinValue = new DevExpress.XtraEditors.SpinEdit();
            numMaxValue = new DevExpress.XtraEditors.SpinEdit();
            numDeviation = new DevExpress.XtraEditors.SpinEdit();
            btnCancel = new DevExpress.XtraEditors.SimpleButton();
            btnOK = new DevExpress.XtraEditors.SimpleButton();
            tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)numMinValue.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)numMaxValue.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)numDeviation.Properties).BeginInit();
            SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(tlpMain, "tlpMain");
            tlpMain.Controls.Add(lblMinValue, 1, 1);
            tlpMain.Controls.Add(lblMaxValue, 1, 2);
            tlpMain.Controls.Add(lblDeviation, 1, 3);
            tlpMain.Controls.Add(numMinValue, 2, 1);
            tlpMain.Controls.Add(numMaxValue, 2, 2);
            tlpMain.Controls.Add(numDeviation, 2, 3);
            tlpMain.Controls.Add(btnCancel, 3, 5);
            tlpMain.Controls.Add(btnOK, 2, 5);
            tlpMain.Name = "tlpMain";
            // 
            // lblMinValue
            // 
            resources.ApplyResources(lblMinValue, "lblMinValue");
            lblMinValue.Name = "lblMinValue";
            // 
            // lblMaxValue
            // 
            resources.ApplyResources(lblMaxValue, "lblMaxValue");
            lblMaxValue.Name = "lblMaxValue";
            // 
            // lblDeviation
            // 
            resources.ApplyResources(lblDeviation, "lblDeviation");
            lblDeviation.Name = "lblDeviation";
            // 
            // numMinValue
            // 
            tlpMain.SetColumnSpan(numMinValue, 2);
            resources.ApplyResources(numMinValue, "numMinValue");
            numMinValue.Name = "numMinValue";
            numMinValue.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
            numMinValue.Properties.DisplayFormat.FormatString = "####0.########";
            numMinValue.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            numMinValue.Properties.EditFormat.FormatString = "####0.########";
            numMinValue.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            numMinValue.Properties.Mask.EditMask = resources.GetString("numMinValue.Properties.Mask.EditMask");
            numMinValue.Properties.Mask.UseMaskAsDisplayFormat = (bool)resources.GetObject("numMinValue.Properties.Mask.UseMaskAsDisplayFormat");
            numMinValue.Properties.MaxValue = new decimal(new int[] { 10000, 0, 0, 0 });
            // 
            // numMaxValue
            // 
            tlpMain.SetColumnSpan(numMaxValue, 2);
            resources.ApplyResources(numMaxValue, "numMaxValue");
            numMaxValue.Name = "numMaxValue";
            numMaxValue.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
            numMaxValue.Properties.DisplayFormat.FormatString = "####0.########";
            numMaxValue.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            numMaxValue.Properties.EditFormat.FormatString = "####0.########";
            numMaxValue.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            numMaxValue.Properties.Mask.EditMask = resources.GetString("numMaxValue.Properties.Mask.EditMask");
            numMaxValue.Properties.Mask.UseMaskAsDisplayFormat = (bool)resources.GetObject("numMaxValue.Properties.Mask.UseMaskAsDisplayFormat");
            numMaxValue.Properties.MaxValue = new decimal(new int[] { 10000, 0, 0, 0 });
            // 
            // numDeviation
            // 
            tlpMain.SetColumnSpan(numDeviation, 2);
            resources.ApplyResources(numDeviation, "numDeviation");
            numDeviation.Name = "numDeviation";
            numDeviation.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
            numDeviation.Properties.DisplayFormat.FormatString = "####0.########";
            numDeviation.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            numDeviation.Properties.EditFormat.FormatString = "####0.########";
            numDeviation.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            numDeviation.Properties.Mask.EditMask = resources.GetString("numDeviation.Properties.Mask.EditMask");
            numDeviation.Properties.Mask.UseMaskAsDisplayFormat = (bool)resources.GetObject("numDeviation.Properties.Mask.UseMaskAsDisplayFormat");
            numDeviation.Properties.MaxValue = new decimal(new int[] { 10000, 0, 0, 0 });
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
            // frmEditTableRow
            // 
            resources.ApplyResources(this, "$this");
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            Controls.Add(tlpMain);
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "frmEditTableRow";
            tlpMain.ResumeLayout(false);
            tlpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)numMinValue.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)numMaxValue.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)numDeviation.Properties).EndInit();
            ResumeLayout(false);
        }

        #endregion

        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.LabelControl lblMinValue;
        internal DevExpress.XtraEditors.LabelControl lblMaxValue;
        internal DevExpress.XtraEditors.LabelControl lblDeviation;
        internal DevExpress.XtraEditors.SpinEdit numMinValue;
        internal DevExpress.XtraEditors.SpinEdit numMaxValue;
        internal DevExpress.XtraEditors.SpinEdit numDeviation;
        internal DevExpress.XtraEditors.SimpleButton btnOK;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
    }
}
