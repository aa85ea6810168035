namespace Talratra.Testplan.Common.TestStep.UI
{
    partial class uctSimpleValue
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

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctSimpleValue));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.lblNominalValue = new DevExpress.XtraEditors.LabelControl();
            this.txtNominalValue = new DevExpress.XtraEditors.TextEdit();
            this.lblPrecision = new DevExpress.XtraEditors.LabelControl();
            this.txtPrecision = new DevExpress.XtraEditors.TextEdit();
            this.lblUnit = new DevExpress.XtraEditors.LabelControl();
            this.txtUnit = new DevExpress.XtraEditors.TextEdit();
            this.picErrorNotifier = new System.Windows.Forms.PictureBox();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtNominalValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPrecision.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUnit.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picErrorNotifier)).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.lblNominalValue, 0, 0);
            this.tlpMain.Controls.Add(this.txtNominalValue, 0, 1);
            this.tlpMain.Controls.Add(this.lblPrecision, 0, 4);
            this.tlpMain.Controls.Add(this.txtPrecision, 0, 5);
            this.tlpMain.Controls.Add(this.lblUnit, 0, 2);
            this.tlpMain.Controls.Add(this.txtUnit, 0, 3);
            this.tlpMain.Name = "tlpMain";
            // 
            // lblNominalValue
            // 
            this.lblNominalValue.Appearance.Options.UseTextOptions = true;
            this.lblNominalValue.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblNominalValue, 2);
            resources.ApplyResources(this.lblNominalValue, "lblNominalValue");
            this.lblNominalValue.Name = "lblNominalValue";
            // 
            // txtNominalValue
            // 
            this.tlpMain.SetColumnSpan(this.txtNominalValue, 2);
            resources.ApplyResources(this.txtNominalValue, "txtNominalValue");
            this.txtNominalValue.Name = "txtNominalValue";
            // 
            // lblPrecision
            // 
            this.lblPrecision.Appearance.Options.UseTextOptions = true;
            this.lblPrecision.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblPrecision, 2);
            resources.ApplyResources(this.lblPrecision, "lblPrecision");
            this.lblPrecision.Name = "lblPrecision";
            // 
            // txtPrecision
            // 
            this.tlpMain.SetColumnSpan(this.txtPrecision, 2);
            resources.ApplyResources(this.txtPrecision, "txtPrecision");
            this.txtPrecision.Name = "txtPrecision";
            // 
            // lblUnit
            // 
            this.lblUnit.Appearance.Options.UseTextOptions = true;
            this.lblUnit.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblUnit, 2);
            resources.ApplyResources(this.lblUnit, "lblUnit");
            this.lblUnit.Name = "lblUnit";
            // 
            // txtUnit
            // 
            this.tlpMain.SetColumnSpan(this.txtUnit, 2);
            resources.ApplyResources(this.txtUnit, "txtUnit");
            this.txtUnit.Name = "txtUnit";
            // 
            // picErrorNotifier
            // 
            this.picErrorNotifier.BackColor = System.Drawing.Color.White;
            this.picErrorNotifier.Image = global::Talratra.Testplan.Common.Properties.Resources.exclamation_circle;
            resources.ApplyResources(this.picErrorNotifier, "picErrorNotifier");
            this.picErrorNotifier.Name = "picErrorNotifier";
            this.picErrorNotifier.TabStop = false;
            // 
            // uctSimpleValue
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.picErrorNotifier);
            this.Controls.Add(this.tlpMain);
            this.Name = "uctSimpleValue";
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtNominalValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPrecision.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUnit.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picErrorNotifier)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.LabelControl lblNominalValue;
        internal DevExpress.XtraEditors.TextEdit txtNominalValue;
        internal DevExpress.XtraEditors.LabelControl lblPrecision;
        internal DevExpress.XtraEditors.TextEdit txtPrecision;
        internal DevExpress.XtraEditors.LabelControl lblUnit;
        internal DevExpress.XtraEditors.TextEdit txtUnit;
        internal System.Windows.Forms.PictureBox picErrorNotifier;
    }
}
