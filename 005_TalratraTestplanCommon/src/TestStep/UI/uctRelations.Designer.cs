namespace Talratra.Testplan.Common.TestStep.UI
{
    partial class uctRelations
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctRelations));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.gridTestSteps = new DevExpress.XtraGrid.GridControl();
            this.viewTestSteps = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colNumber = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colTestStepType = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colText = new DevExpress.XtraGrid.Columns.GridColumn();
            this.btnAdd = new DevExpress.XtraEditors.SimpleButton();
            this.btnDown = new DevExpress.XtraEditors.SimpleButton();
            this.btnUp = new DevExpress.XtraEditors.SimpleButton();
            this.btnDelete = new DevExpress.XtraEditors.SimpleButton();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridTestSteps)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.viewTestSteps)).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.gridTestSteps, 0, 0);
            this.tlpMain.Controls.Add(this.btnAdd, 1, 0);
            this.tlpMain.Controls.Add(this.btnDown, 1, 4);
            this.tlpMain.Controls.Add(this.btnUp, 1, 3);
            this.tlpMain.Controls.Add(this.btnDelete, 1, 2);
            this.tlpMain.Name = "tlpMain";
            // 
            // gridTestSteps
            // 
            resources.ApplyResources(this.gridTestSteps, "gridTestSteps");
            this.gridTestSteps.MainView = this.viewTestSteps;
            this.gridTestSteps.Name = "gridTestSteps";
            this.tlpMain.SetRowSpan(this.gridTestSteps, 5);
            this.gridTestSteps.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.viewTestSteps});
            // 
            // viewTestSteps
            // 
            this.viewTestSteps.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colNumber,
            this.colTestStepType,
            this.colText});
            this.viewTestSteps.GridControl = this.gridTestSteps;
            this.viewTestSteps.Name = "viewTestSteps";
            this.viewTestSteps.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            this.viewTestSteps.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False;
            this.viewTestSteps.OptionsCustomization.AllowGroup = false;
            this.viewTestSteps.OptionsCustomization.AllowSort = false;
            this.viewTestSteps.OptionsDetail.ShowDetailTabs = false;
            this.viewTestSteps.OptionsFilter.AllowColumnMRUFilterList = false;
            this.viewTestSteps.OptionsFilter.AllowFilterEditor = false;
            this.viewTestSteps.OptionsFind.AllowFindPanel = false;
            this.viewTestSteps.OptionsMenu.EnableColumnMenu = false;
            this.viewTestSteps.OptionsView.ShowGroupPanel = false;
            // 
            // colNumber
            // 
            resources.ApplyResources(this.colNumber, "colNumber");
            this.colNumber.FieldName = "TestStep.Number";
            this.colNumber.Name = "colNumber";
            this.colNumber.OptionsColumn.AllowEdit = false;
            this.colNumber.OptionsColumn.AllowFocus = false;
            this.colNumber.OptionsFilter.AllowAutoFilter = false;
            this.colNumber.OptionsFilter.AllowFilter = false;
            // 
            // colTestStepType
            // 
            resources.ApplyResources(this.colTestStepType, "colTestStepType");
            this.colTestStepType.Name = "colTestStepType";
            this.colTestStepType.OptionsColumn.AllowEdit = false;
            this.colTestStepType.OptionsColumn.AllowFocus = false;
            this.colTestStepType.OptionsFilter.AllowAutoFilter = false;
            this.colTestStepType.OptionsFilter.AllowFilter = false;
            // 
            // colText
            // 
            resources.ApplyResources(this.colText, "colText");
            this.colText.FieldName = "TestStep.Text";
            this.colText.Name = "colText";
            this.colText.OptionsColumn.AllowEdit = false;
            this.colText.OptionsColumn.AllowFocus = false;
            this.colText.OptionsFilter.AllowAutoFilter = false;
            this.colText.OptionsFilter.AllowFilter = false;
            // 
            // btnAdd
            // 
            resources.ApplyResources(this.btnAdd, "btnAdd");
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
            // 
            // btnDown
            // 
            resources.ApplyResources(this.btnDown, "btnDown");
            this.btnDown.Name = "btnDown";
            // 
            // btnUp
            // 
            resources.ApplyResources(this.btnUp, "btnUp");
            this.btnUp.Name = "btnUp";
            // 
            // btnDelete
            // 
            resources.ApplyResources(this.btnDelete, "btnDelete");
            this.btnDelete.Name = "btnDelete";
            // 
            // uctRelations
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.Name = "uctRelations";
            this.tlpMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridTestSteps)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.viewTestSteps)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel tlpMain;
        private DevExpress.XtraGrid.GridControl gridTestSteps;
        private DevExpress.XtraGrid.Views.Grid.GridView viewTestSteps;
        private DevExpress.XtraEditors.SimpleButton btnAdd;
        private DevExpress.XtraEditors.SimpleButton btnDelete;
        private DevExpress.XtraEditors.SimpleButton btnUp;
        private DevExpress.XtraEditors.SimpleButton btnDown;
        private DevExpress.XtraGrid.Columns.GridColumn colNumber;
        private DevExpress.XtraGrid.Columns.GridColumn colTestStepType;
        private DevExpress.XtraGrid.Columns.GridColumn colText;
    }
}
