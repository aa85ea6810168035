namespace Talratra.Testplan.Common.TestStep.UI
{
    partial class frmEditTestStep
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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmEditTestStep));
            this.chkAutoNumber = new DevExpress.XtraEditors.CheckEdit();
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.uctTestStep = new Talratra.Testplan.Common.TestStep.UI.uctTestStep();
            ((System.ComponentModel.ISupportInitialize)(this.chkAutoNumber.Properties)).BeginInit();
            this.tlpMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // chkAutoNumber
            // 
            resources.ApplyResources(this.chkAutoNumber, "chkAutoNumber");
            this.tlpMain.SetColumnSpan(this.chkAutoNumber, 2);
            this.chkAutoNumber.Name = "chkAutoNumber";
            this.chkAutoNumber.Properties.AllowFocused = false;
            this.chkAutoNumber.Properties.Caption = resources.GetString("chkAutoNumber.Properties.Caption");
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.chkAutoNumber, 0, 1);
            this.tlpMain.Controls.Add(this.uctTestStep, 0, 0);
            this.tlpMain.Name = "tlpMain";
            // 
            // uctTestStep
            // 
            resources.ApplyResources(this.uctTestStep, "uctTestStep");
            this.uctTestStep.Name = "uctTestStep";
            // 
            // frmEditTestStep
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.Name = "frmEditTestStep";
            ((System.ComponentModel.ISupportInitialize)(this.chkAutoNumber.Properties)).EndInit();
            this.tlpMain.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        internal DevExpress.XtraEditors.CheckEdit chkAutoNumber;
        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal Talratra.Testplan.Common.TestStep.UI.uctTestStep uctTestStep;
    }
}
