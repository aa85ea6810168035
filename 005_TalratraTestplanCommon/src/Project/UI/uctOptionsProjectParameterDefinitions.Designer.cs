namespace Talratra.Testplan.Common.Project.UI
{
    partial class uctOptionsProjectParameterDefinitions
    {
        /// <summary> 
        /// Erforderliche Designervariable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Verwendete Ressourcen bereinigen.
        /// </summary>
        /// <param name="disposing">True, wenn verwaltete Ressourcen gelöscht werden sollen; andernfalls False.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Vom Komponenten-Designer generierter Code

        /// <summary> 
        /// Erforderliche Methode für die Designerunterstützung. 
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctOptionsProjectParameterDefinitions));
            this.grpProjectParameter = new DevExpress.XtraEditors.GroupControl();
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.btnNew = new DevExpress.XtraEditors.SimpleButton();
            this.btnEdit = new DevExpress.XtraEditors.SimpleButton();
            this.btnDelete = new DevExpress.XtraEditors.SimpleButton();
            this.btnUp = new DevExpress.XtraEditors.SimpleButton();
            this.btnDown = new DevExpress.XtraEditors.SimpleButton();
            this.gridControl = new DevExpress.XtraGrid.GridControl();
            this.gridView = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.gcName = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcType = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcDefaultValue = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcSourceType = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcRank = new DevExpress.XtraGrid.Columns.GridColumn();
            ((System.ComponentModel.ISupportInitialize)(this.grpProjectParameter)).BeginInit();
            this.grpProjectParameter.SuspendLayout();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView)).BeginInit();
            this.SuspendLayout();
            // 
            // grpProjectParameter
            // 
            this.grpProjectParameter.Controls.Add(this.tlpMain);
            resources.ApplyResources(this.grpProjectParameter, "grpProjectParameter");
            this.grpProjectParameter.Name = "grpProjectParameter";
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.btnNew, 3, 1);
            this.tlpMain.Controls.Add(this.btnEdit, 3, 2);
            this.tlpMain.Controls.Add(this.btnDelete, 3, 3);
            this.tlpMain.Controls.Add(this.btnUp, 3, 4);
            this.tlpMain.Controls.Add(this.btnDown, 3, 5);
            this.tlpMain.Controls.Add(this.gridControl, 1, 1);
            this.tlpMain.Name = "tlpMain";
            // 
            // btnNew
            // 
            resources.ApplyResources(this.btnNew, "btnNew");
            this.btnNew.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
            this.btnNew.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnNew.Name = "btnNew";
            // 
            // btnEdit
            // 
            resources.ApplyResources(this.btnEdit, "btnEdit");
            this.btnEdit.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
            this.btnEdit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnEdit.Name = "btnEdit";
            // 
            // btnDelete
            // 
            resources.ApplyResources(this.btnDelete, "btnDelete");
            this.btnDelete.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
            this.btnDelete.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnDelete.Name = "btnDelete";
            // 
            // btnUp
            // 
            resources.ApplyResources(this.btnUp, "btnUp");
            this.btnUp.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.up_16;
            this.btnUp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnUp.Name = "btnUp";
            // 
            // btnDown
            // 
            resources.ApplyResources(this.btnDown, "btnDown");
            this.btnDown.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.down_16;
            this.btnDown.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnDown.Name = "btnDown";
            // 
            // gridControl
            // 
            resources.ApplyResources(this.gridControl, "gridControl");
            this.gridControl.MainView = this.gridView;
            this.gridControl.Name = "gridControl";
            this.tlpMain.SetRowSpan(this.gridControl, 6);
            this.gridControl.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView});
            // 
            // gridView
            // 
            this.gridView.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.gcName,
            this.gcType,
            this.gcDefaultValue,
            this.gcSourceType,
            this.gcRank});
            this.gridView.GridControl = this.gridControl;
            this.gridView.Name = "gridView";
            this.gridView.OptionsBehavior.Editable = false;
            this.gridView.OptionsBehavior.ReadOnly = true;
            this.gridView.OptionsCustomization.AllowFilter = false;
            this.gridView.OptionsCustomization.AllowSort = false;
            this.gridView.OptionsMenu.EnableColumnMenu = false;
            this.gridView.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gridView.OptionsView.ShowGroupPanel = false;
            this.gridView.OptionsView.ShowIndicator = false;
            this.gridView.SortInfo.AddRange(new DevExpress.XtraGrid.Columns.GridColumnSortInfo[] {
            new DevExpress.XtraGrid.Columns.GridColumnSortInfo(this.gcRank, DevExpress.Data.ColumnSortOrder.Ascending)});
            resources.ApplyResources(this.gcName, "gcName");
            this.gcName.FieldName = "DisplayName";
            this.gcName.Name = "gcName";
            resources.ApplyResources(this.gcType, "gcType");
            this.gcType.FieldName = "ParameterType";
            this.gcType.Name = "gcType";
            resources.ApplyResources(this.gcDefaultValue, "gcDefaultValue");
            this.gcDefaultValue.FieldName = "DefaultValue";
            this.gcDefaultValue.Name = "gcDefaultValue";
            resources.ApplyResources(this.gcSourceType, "gcSourceType");
            this.gcSourceType.FieldName = "SourceType.DisplayName";
            this.gcSourceType.Name = "gcSourceType";
            resources.ApplyResources(this.gcRank, "gcRank");
            this.gcRank.FieldName = "Rank";
            this.gcRank.Name = "gcRank";
            this.gcRank.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value;
            // 
            // uctOptionsProjectParameterDefinitions
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.grpProjectParameter);
            this.Name = "uctOptionsProjectParameterDefinitions";
            ((System.ComponentModel.ISupportInitialize)(this.grpProjectParameter)).EndInit();
            this.grpProjectParameter.ResumeLayout(false);
            this.tlpMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridControl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.SimpleButton btnNew;
        internal DevExpress.XtraEditors.SimpleButton btnEdit;
        internal DevExpress.XtraEditors.SimpleButton btnDelete;
        internal DevExpress.XtraEditors.SimpleButton btnUp;
        internal DevExpress.XtraEditors.SimpleButton btnDown;
        internal DevExpress.XtraEditors.GroupControl grpProjectParameter;
        private DevExpress.XtraGrid.GridControl gridControl;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView;
        private DevExpress.XtraGrid.Columns.GridColumn gcName;
        private DevExpress.XtraGrid.Columns.GridColumn gcType;
        private DevExpress.XtraGrid.Columns.GridColumn gcDefaultValue;
        private DevExpress.XtraGrid.Columns.GridColumn gcSourceType;
        private DevExpress.XtraGrid.Columns.GridColumn gcRank;
    }
}
