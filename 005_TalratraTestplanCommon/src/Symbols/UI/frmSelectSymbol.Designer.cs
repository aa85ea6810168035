namespace Talratra.Testplan.Common.Symbols.UI
{
    partial class frmSelectSymbol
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

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmSelectSymbol));
            this.flowMain = new System.Windows.Forms.FlowLayoutPanel();
            this.SuspendLayout();
            // 
            // flowMain
            // 
            resources.ApplyResources(this.flowMain, "flowMain");
            this.flowMain.Name = "flowMain";
            // 
            // frmSelectSymbol
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.flowMain);
            this.Name = "frmSelectSymbol";
            this.ResumeLayout(false);
        }

        internal System.Windows.Forms.FlowLayoutPanel flowMain;
    }
}
