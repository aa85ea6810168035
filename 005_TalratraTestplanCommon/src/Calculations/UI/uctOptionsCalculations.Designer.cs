namespace Talratra.Testplan.Common.Calculations.UI
{
    partial class uctOptionsCalculations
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctOptionsCalculations));
            this.grpCalculations = new DevExpress.XtraEditors.GroupControl();
            this.tlpMappings = new System.Windows.Forms.TableLayoutPanel();
            this.btnNewCalculation = new DevExpress.XtraEditors.SimpleButton();
            this.lblTestStepTypes = new DevExpress.XtraEditors.LabelControl();
            this.cmbExportTypes = new DevExpress.XtraEditors.ComboBoxEdit();
            this.lvCalculations = new DevExpress.XtraEditors.ListBoxControl();
            this.btnEditCalculation = new DevExpress.XtraEditors.SimpleButton();
            this.btnDeleteCalculation = new DevExpress.XtraEditors.SimpleButton();
            this.chName = new System.Windows.Forms.ColumnHeader();
            ((System.ComponentModel.ISupportInitialize)(this.grpCalculations)).BeginInit();
            this.grpCalculations.SuspendLayout();
            this.tlpMappings.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbExportTypes.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lvCalculations)).BeginInit();
            this.SuspendLayout();
            // 
            // grpCalculations
            // 
            this.grpCalculations.Controls.Add(this.tlpMappings);
            resources.ApplyResources(this.grpCalculations, "grpCalculations");
            this.grpCalculations.Name = "grpCalculations";
            // 
            // tlpMappings
            // 
            resources.ApplyResources(this.tlpMappings, "tlpMappings");
            this.tlpMappings.Controls.Add(this.btnNewCalculation, 5, 3);
            this.tlpMappings.Controls.Add(this.lblTestStepTypes, 1, 1);
            this.tlpMappings.Controls.Add(this.cmbExportTypes, 2, 1);
            this.tlpMappings.Controls.Add(this.lvCalculations, 1, 3);
            this.tlpMappings.Controls.Add(this.btnEditCalculation, 5, 4);
            this.tlpMappings.Controls.Add(this.btnDeleteCalculation, 5, 5);
            this.tlpMappings.Name = "tlpMappings";
            // 
            // btnNewCalculation
            // 
            resources.ApplyResources(this.btnNewCalculation, "btnNewCalculation");
            this.btnNewCalculation.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
            this.btnNewCalculation.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnNewCalculation.Name = "btnNewCalculation";
            // 
            // lblTestStepTypes
            // 
            resources.ApplyResources(this.lblTestStepTypes, "lblTestStepTypes");
            this.lblTestStepTypes.Name = "lblTestStepTypes";
            // 
            // cmbExportTypes
            // 
            resources.ApplyResources(this.cmbExportTypes, "cmbExportTypes");
            this.cmbExportTypes.Name = "cmbExportTypes";
            this.cmbExportTypes.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbExportTypes.Properties.Buttons"))))});
            this.cmbExportTypes.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // lvCalculations
            // 
            this.tlpMappings.SetColumnSpan(this.lvCalculations, 3);
            resources.ApplyResources(this.lvCalculations, "lvCalculations");
            this.lvCalculations.Name = "lvCalculations";
            this.tlpMappings.SetRowSpan(this.lvCalculations, 4);
            // 
            // btnEditCalculation
            // 
            resources.ApplyResources(this.btnEditCalculation, "btnEditCalculation");
            this.btnEditCalculation.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
            this.btnEditCalculation.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnEditCalculation.Name = "btnEditCalculation";
            // 
            // btnDeleteCalculation
            // 
            resources.ApplyResources(this.btnDeleteCalculation, "btnDeleteCalculation");
            this.btnDeleteCalculation.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
            this.btnDeleteCalculation.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnDeleteCalculation.Name = "btnDeleteCalculation";
            // 
            // chName
            // 
            resources.ApplyResources(this.chName, "chName");
            // 
            // uctOptionsCalculations
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.grpCalculations);
            this.Name = "uctOptionsCalculations";
            ((System.ComponentModel.ISupportInitialize)(this.grpCalculations)).EndInit();
            this.grpCalculations.ResumeLayout(false);
            this.tlpMappings.ResumeLayout(false);
            this.tlpMappings.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbExportTypes.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lvCalculations)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        internal DevExpress.XtraEditors.GroupControl grpCalculations;
        internal System.Windows.Forms.TableLayoutPanel tlpMappings;
        internal DevExpress.XtraEditors.SimpleButton btnNewCalculation;
        internal DevExpress.XtraEditors.LabelControl lblTestStepTypes;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbExportTypes;
        internal DevExpress.XtraEditors.ListBoxControl lvCalculations;
        internal System.Windows.Forms.ColumnHeader chName;
        internal DevExpress.XtraEditors.SimpleButton btnDeleteCalculation;
        internal DevExpress.XtraEditors.SimpleButton btnEditCalculation;
    }
}
