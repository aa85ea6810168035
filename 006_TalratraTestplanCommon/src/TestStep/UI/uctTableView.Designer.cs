namespace Talratra.Testplan.Common.TestStep.UI
{
    partial class uctTableView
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctTableView));
            this.gridTestSteps = new DevExpress.XtraGrid.GridControl();
            this.gridMainView = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.lblCommonTolerance = new System.Windows.Forms.Label();
            this.cmbCommonTolerances = new DevExpress.XtraEditors.ComboBoxEdit();
            ((System.ComponentModel.ISupportInitialize)(this.gridTestSteps)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridMainView)).BeginInit();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCommonTolerances.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // gridTestSteps
            // 
            this.tlpMain.SetColumnSpan(this.gridTestSteps, 2);
            resources.ApplyResources(this.gridTestSteps, "gridTestSteps");
            this.gridTestSteps.MainView = this.gridMainView;
            this.gridTestSteps.Name = "gridTestSteps";
            this.gridTestSteps.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridMainView});
            // 
            // gridMainView
            // 
            this.gridMainView.AppearancePrint.HeaderPanel.Options.UseTextOptions = true;
            this.gridMainView.AppearancePrint.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.gridMainView.GridControl = this.gridTestSteps;
            this.gridMainView.Name = "gridMainView";
            this.gridMainView.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            this.gridMainView.OptionsBehavior.Editable = false;
            this.gridMainView.OptionsPrint.PrintFooter = false;
            this.gridMainView.OptionsPrint.PrintGroupFooter = false;
            this.gridMainView.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gridMainView.OptionsView.ColumnAutoWidth = false;
            this.gridMainView.OptionsView.ShowGroupPanel = false;
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.gridTestSteps, 0, 2);
            this.tlpMain.Controls.Add(this.lblCommonTolerance, 0, 0);
            this.tlpMain.Controls.Add(this.cmbCommonTolerances, 0, 1);
            this.tlpMain.Name = "tlpMain";
            // 
            // lblCommonTolerance
            // 
            resources.ApplyResources(this.lblCommonTolerance, "lblCommonTolerance");
            this.lblCommonTolerance.Name = "lblCommonTolerance";
            // 
            // cmbCommonTolerances
            // 
            resources.ApplyResources(this.cmbCommonTolerances, "cmbCommonTolerances");
            this.cmbCommonTolerances.Name = "cmbCommonTolerances";
            this.cmbCommonTolerances.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbCommonTolerances.Properties.Buttons"))))});
            this.cmbCommonTolerances.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            // 
            // uctTableView
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.Name = "uctTableView";
            ((System.ComponentModel.ISupportInitialize)(this.gridTestSteps)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridMainView)).EndInit();
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCommonTolerances.Properties)).EndInit();
            this.ResumeLayout(false);

        }

        private DevExpress.XtraGrid.GridControl gridTestSteps;
        private DevExpress.XtraGrid.Views.Grid.GridView gridMainView;
        private System.Windows.Forms.TableLayoutPanel tlpMain;
        private System.Windows.Forms.Label lblCommonTolerance;
        private DevExpress.XtraEditors.ComboBoxEdit cmbCommonTolerances;
    }
}
