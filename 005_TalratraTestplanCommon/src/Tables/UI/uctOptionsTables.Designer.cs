namespace Talratra.Testplan.Common.Tables.UI
{
    partial class uctOptionsTables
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctOptionsTables));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.grpTableDefinitions = new DevExpress.XtraEditors.GroupControl();
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.cmbTableDefinitions = new DevExpress.XtraEditors.ComboBoxEdit();
            this.btnNewTable = new DevExpress.XtraEditors.SimpleButton();
            this.btnEditTable = new DevExpress.XtraEditors.SimpleButton();
            this.btnDeleteTable = new DevExpress.XtraEditors.SimpleButton();
            this.grpColumns = new DevExpress.XtraEditors.GroupControl();
            this.TableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
            this.btnNewColumn = new DevExpress.XtraEditors.SimpleButton();
            this.btnEditColumn = new DevExpress.XtraEditors.SimpleButton();
            this.btnDeleteColumn = new DevExpress.XtraEditors.SimpleButton();
            this.btnUpColumn = new DevExpress.XtraEditors.SimpleButton();
            this.btnDownColumn = new DevExpress.XtraEditors.SimpleButton();
            this.gridControlColumn = new DevExpress.XtraGrid.GridControl();
            this.gridViewColumn = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colColumnName = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colColumnValue = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colColumnRank = new DevExpress.XtraGrid.Columns.GridColumn();
            this.grpRows = new DevExpress.XtraEditors.GroupControl();
            this.TableLayoutPanel3 = new System.Windows.Forms.TableLayoutPanel();
            this.btnNewRow = new DevExpress.XtraEditors.SimpleButton();
            this.btnEditRow = new DevExpress.XtraEditors.SimpleButton();
            this.btnDeleteRow = new DevExpress.XtraEditors.SimpleButton();
            this.btnUpRow = new DevExpress.XtraEditors.SimpleButton();
            this.btnDownRow = new DevExpress.XtraEditors.SimpleButton();
            this.gridControlRow = new DevExpress.XtraGrid.GridControl();
            this.gridViewRow = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colRowHeader = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colRowValue = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colRowRank = new DevExpress.XtraGrid.Columns.GridColumn();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grpTableDefinitions)).BeginInit();
            this.grpTableDefinitions.SuspendLayout();
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTableDefinitions.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpColumns)).BeginInit();
            this.grpColumns.SuspendLayout();
            this.TableLayoutPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridControlColumn)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewColumn)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpRows)).BeginInit();
            this.grpRows.SuspendLayout();
            this.TableLayoutPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridControlRow)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewRow)).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.grpRows, 0, 4);
            this.tlpMain.Controls.Add(this.grpColumns, 0, 2);
            this.tlpMain.Controls.Add(this.grpTableDefinitions, 0, 0);
            this.tlpMain.Name = "tlpMain";
            // 
            // grpTableDefinitions
            // 
            this.grpTableDefinitions.Controls.Add(this.TableLayoutPanel1);
            resources.ApplyResources(this.grpTableDefinitions, "grpTableDefinitions");
            this.grpTableDefinitions.Name = "grpTableDefinitions";
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.Controls.Add(this.cmbTableDefinitions, 1, 1);
            this.TableLayoutPanel1.Controls.Add(this.btnNewTable, 2, 1);
            this.TableLayoutPanel1.Controls.Add(this.btnEditTable, 3, 1);
            this.TableLayoutPanel1.Controls.Add(this.btnDeleteTable, 4, 1);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // cmbTableDefinitions
            // 
            resources.ApplyResources(this.cmbTableDefinitions, "cmbTableDefinitions");
            this.cmbTableDefinitions.Name = "cmbTableDefinitions";
            this.cmbTableDefinitions.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbTableDefinitions.Properties.Buttons"))))});
            this.cmbTableDefinitions.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // btnNewTable
            // 
            resources.ApplyResources(this.btnNewTable, "btnNewTable");
            this.btnNewTable.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
            this.btnNewTable.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnNewTable.Name = "btnNewTable";
            // 
            // btnEditTable
            // 
            resources.ApplyResources(this.btnEditTable, "btnEditTable");
            this.btnEditTable.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
            this.btnEditTable.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnEditTable.Name = "btnEditTable";
            // 
            // btnDeleteTable
            // 
            resources.ApplyResources(this.btnDeleteTable, "btnDeleteTable");
            this.btnDeleteTable.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
            this.btnDeleteTable.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnDeleteTable.Name = "btnDeleteTable";
            // 
            // grpColumns
            // 
            this.grpColumns.Controls.Add(this.TableLayoutPanel2);
            resources.ApplyResources(this.grpColumns, "grpColumns");
            this.grpColumns.Name = "grpColumns";
            // 
            // TableLayoutPanel2
            // 
            resources.ApplyResources(this.TableLayoutPanel2, "TableLayoutPanel2");
            this.TableLayoutPanel2.Controls.Add(this.btnNewColumn, 3, 1);
            this.TableLayoutPanel2.Controls.Add(this.btnEditColumn, 3, 2);
            this.TableLayoutPanel2.Controls.Add(this.btnDeleteColumn, 3, 3);
            this.TableLayoutPanel2.Controls.Add(this.btnUpColumn, 3, 4);
            this.TableLayoutPanel2.Controls.Add(this.btnDownColumn, 3, 5);
            this.TableLayoutPanel2.Controls.Add(this.gridControlColumn, 1, 1);
            this.TableLayoutPanel2.Name = "TableLayoutPanel2";
            // 
            // btnNewColumn
            // 
            resources.ApplyResources(this.btnNewColumn, "btnNewColumn");
            this.btnNewColumn.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
            this.btnNewColumn.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnNewColumn.Name = "btnNewColumn";
            // 
            // btnEditColumn
            // 
            resources.ApplyResources(this.btnEditColumn, "btnEditColumn");
            this.btnEditColumn.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
            this.btnEditColumn.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnEditColumn.Name = "btnEditColumn";
            // 
            // btnDeleteColumn
            // 
            resources.ApplyResources(this.btnDeleteColumn, "btnDeleteColumn");
            this.btnDeleteColumn.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
            this.btnDeleteColumn.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnDeleteColumn.Name = "btnDeleteColumn";
            // 
            // btnUpColumn
            // 
            resources.ApplyResources(this.btnUpColumn, "btnUpColumn");
            this.btnUpColumn.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.up_16;
            this.btnUpColumn.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnUpColumn.Name = "btnUpColumn";
            // 
            // btnDownColumn
            // 
            resources.ApplyResources(this.btnDownColumn, "btnDownColumn");
            this.btnDownColumn.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.down_16;
            this.btnDownColumn.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnDownColumn.Name = "btnDownColumn";
            // 
            // gridControlColumn
            // 
            resources.ApplyResources(this.gridControlColumn, "gridControlColumn");
            this.gridControlColumn.MainView = this.gridViewColumn;
            this.gridControlColumn.Name = "gridControlColumn";
            this.TableLayoutPanel2.SetRowSpan(this.gridControlColumn, 6);
            this.gridControlColumn.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridViewColumn});
            // 
            // gridViewColumn
            // 
            this.gridViewColumn.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colColumnName,
            this.colColumnValue,
            this.colColumnRank});
            this.gridViewColumn.GridControl = this.gridControlColumn;
            this.gridViewColumn.Name = "gridViewColumn";
            this.gridViewColumn.OptionsBehavior.Editable = false;
            this.gridViewColumn.OptionsBehavior.ReadOnly = true;
            this.gridViewColumn.OptionsCustomization.AllowFilter = false;
            this.gridViewColumn.OptionsCustomization.AllowSort = false;
            this.gridViewColumn.OptionsMenu.EnableColumnMenu = false;
            this.gridViewColumn.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gridViewColumn.OptionsView.ShowGroupPanel = false;
            this.gridViewColumn.OptionsView.ShowIndicator = false;
            this.gridViewColumn.SortInfo.AddRange(new DevExpress.XtraGrid.Columns.GridColumnSortInfo[] {
            new DevExpress.XtraGrid.Columns.GridColumnSortInfo(this.colColumnRank, DevExpress.Data.ColumnSortOrder.Ascending)});
            // 
            // colColumnName
            // 
            resources.ApplyResources(this.colColumnName, "colColumnName");
            this.colColumnName.FieldName = "Name";
            this.colColumnName.Name = "colColumnName";
            // 
            // colColumnValue
            // 
            resources.ApplyResources(this.colColumnValue, "colColumnValue");
            this.colColumnValue.FieldName = "ValueLine1";
            this.colColumnValue.Name = "colColumnValue";
            // 
            // colColumnRank
            // 
            resources.ApplyResources(this.colColumnRank, "colColumnRank");
            this.colColumnRank.FieldName = "Rank";
            this.colColumnRank.Name = "colColumnRank";
            this.colColumnRank.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value;
            // 
            // grpRows
            // 
            this.grpRows.Controls.Add(this.TableLayoutPanel3);
            resources.ApplyResources(this.grpRows, "grpRows");
            this.grpRows.Name = "grpRows";
            // 
            // TableLayoutPanel3
            // 
            resources.ApplyResources(this.TableLayoutPanel3, "TableLayoutPanel3");
            this.TableLayoutPanel3.Controls.Add(this.btnNewRow, 3, 1);
            this.TableLayoutPanel3.Controls.Add(this.btnEditRow, 3, 2);
            this.TableLayoutPanel3.Controls.Add(this.btnDeleteRow, 3, 3);
            this.TableLayoutPanel3.Controls.Add(this.btnUpRow, 3, 4);
            this.TableLayoutPanel3.Controls.Add(this.btnDownRow, 3, 5);
            this.TableLayoutPanel3.Controls.Add(this.gridControlRow, 1, 1);
            this.TableLayoutPanel3.Name = "TableLayoutPanel3";
            // 
            // btnNewRow
            // 
            resources.ApplyResources(this.btnNewRow, "btnNewRow");
            this.btnNewRow.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
            this.btnNewRow.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnNewRow.Name = "btnNewRow";
            // 
            // btnEditRow
            // 
            resources.ApplyResources(this.btnEditRow, "btnEditRow");
            this.btnEditRow.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
            this.btnEditRow.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnEditRow.Name = "btnEditRow";
            // 
            // btnDeleteRow
            // 
            resources.ApplyResources(this.btnDeleteRow, "btnDeleteRow");
            this.btnDeleteRow.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
            this.btnDeleteRow.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnDeleteRow.Name = "btnDeleteRow";
            // 
            // btnUpRow
            // 
            resources.ApplyResources(this.btnUpRow, "btnUpRow");
            this.btnUpRow.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.up_16;
            this.btnUpRow.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnUpRow.Name = "btnUpRow";
            // 
            // btnDownRow
            // 
            resources.ApplyResources(this.btnDownRow, "btnDownRow");
            this.btnDownRow.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.down_16;
            this.btnDownRow.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnDownRow.Name = "btnDownRow";
            // 
            // gridControlRow
            // 
            resources.ApplyResources(this.gridControlRow, "gridControlRow");
            this.gridControlRow.MainView = this.gridViewRow;
            this.gridControlRow.Name = "gridControlRow";
            this.TableLayoutPanel3.SetRowSpan(this.gridControlRow, 6);
            this.gridControlRow.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridViewRow});
            // 
            // gridViewRow
            // 
            this.gridViewRow.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colRowHeader,
            this.colRowValue,
            this.colRowRank});
            this.gridViewRow.GridControl = this.gridControlRow;
            this.gridViewRow.Name = "gridViewRow";
            this.gridViewRow.OptionsBehavior.Editable = false;
            this.gridViewRow.OptionsBehavior.ReadOnly = true;
            this.gridViewRow.OptionsCustomization.AllowFilter = false;
            this.gridViewRow.OptionsCustomization.AllowSort = false;
            this.gridViewRow.OptionsMenu.EnableColumnMenu = false;
            this.gridViewRow.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gridViewRow.OptionsView.ShowGroupPanel = false;
            this.gridViewRow.OptionsView.ShowIndicator = false;
            this.gridViewRow.SortInfo.AddRange(new DevExpress.XtraGrid.Columns.GridColumnSortInfo[] {
            new DevExpress.XtraGrid.Columns.GridColumnSortInfo(this.colRowRank, DevExpress.Data.ColumnSortOrder.Ascending)});
            // 
            // colRowHeader
            // 
            resources.ApplyResources(this.colRowHeader, "colRowHeader");
            this.colRowHeader.FieldName = "Header";
            this.colRowHeader.MaxWidth = 80;
            this.colRowHeader.MinWidth = 80;
            this.colRowHeader.Name = "colRowHeader";
            // 
            // colRowValue
            // 
            resources.ApplyResources(this.colRowValue, "colRowValue");
            this.colRowValue.FieldName = "Values";
            this.colRowValue.Name = "colRowValue";
            // 
            // colRowRank
            // 
            resources.ApplyResources(this.colRowRank, "colRowRank");
            this.colRowRank.FieldName = "Rank";
            this.colRowRank.Name = "colRowRank";
            this.colRowRank.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value;
            // 
            // uctOptionsTables
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.Name = "uctOptionsTables";
            this.tlpMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grpTableDefinitions)).EndInit();
            this.grpTableDefinitions.ResumeLayout(false);
            this.TableLayoutPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.cmbTableDefinitions.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpColumns)).EndInit();
            this.grpColumns.ResumeLayout(false);
            this.TableLayoutPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridControlColumn)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewColumn)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpRows)).EndInit();
            this.grpRows.ResumeLayout(false);
            this.TableLayoutPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridControlRow)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewRow)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.GroupControl grpTableDefinitions;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbTableDefinitions;
        internal DevExpress.XtraEditors.SimpleButton btnNewTable;
        internal DevExpress.XtraEditors.SimpleButton btnEditTable;
        internal DevExpress.XtraEditors.SimpleButton btnDeleteTable;
        internal DevExpress.XtraEditors.GroupControl grpRows;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel3;
        internal DevExpress.XtraEditors.SimpleButton btnNewRow;
        internal DevExpress.XtraEditors.SimpleButton btnEditRow;
        internal DevExpress.XtraEditors.SimpleButton btnDeleteRow;
        internal DevExpress.XtraEditors.SimpleButton btnUpRow;
        internal DevExpress.XtraEditors.SimpleButton btnDownRow;
        private DevExpress.XtraGrid.GridControl gridControlRow;
        private DevExpress.XtraGrid.Views.Grid.GridView gridViewRow;
        private DevExpress.XtraGrid.Columns.GridColumn colRowHeader;
        private DevExpress.XtraGrid.Columns.GridColumn colRowValue;
        private DevExpress.XtraGrid.Columns.GridColumn colRowRank;
        internal DevExpress.XtraEditors.GroupControl grpColumns;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel2;
        internal DevExpress.XtraEditors.SimpleButton btnNewColumn;
        internal DevExpress.XtraEditors.SimpleButton btnEditColumn;
        internal DevExpress.XtraEditors.SimpleButton btnDeleteColumn;
        internal DevExpress.XtraEditors.SimpleButton btnUpColumn;
        internal DevExpress.XtraEditors.SimpleButton btnDownColumn;
        private DevExpress.XtraGrid.GridControl gridControlColumn;
        private DevExpress.XtraGrid.Views.Grid.GridView gridViewColumn;
        private DevExpress.XtraGrid.Columns.GridColumn colColumnName;
        private DevExpress.XtraGrid.Columns.GridColumn colColumnValue;
        private DevExpress.XtraGrid.Columns.GridColumn colColumnRank;
    }
}
