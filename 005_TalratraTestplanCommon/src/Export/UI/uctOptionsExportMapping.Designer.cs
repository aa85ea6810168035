namespace Talratra.Testplan.Common.Export.UI
{
    partial class uctOptionsExportMapping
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
        /// Required method for Designer support.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctOptionsExportMapping));
            this.splitterControl = new DevExpress.XtraEditors.SplitContainerControl();
            this.grpColumns = new DevExpress.XtraEditors.GroupControl();
            this.tlpColumns = new System.Windows.Forms.TableLayoutPanel();
            this.btnNewColumn = new DevExpress.XtraEditors.SimpleButton();
            this.lbColumns = new DevExpress.XtraEditors.ListBoxControl();
            this.btnEditColumn = new DevExpress.XtraEditors.SimpleButton();
            this.btnDeleteColumn = new DevExpress.XtraEditors.SimpleButton();
            this.btnMoveUp = new DevExpress.XtraEditors.SimpleButton();
            this.btnMoveDown = new DevExpress.XtraEditors.SimpleButton();
            this.grpMapping = new DevExpress.XtraEditors.GroupControl();
            this.tlpMappings = new System.Windows.Forms.TableLayoutPanel();
            this.lblTestStepTypes = new DevExpress.XtraEditors.LabelControl();
            this.cmbTestStepTypes = new DevExpress.XtraEditors.ComboBoxEdit();
            this.btnEditMapping = new DevExpress.XtraEditors.SimpleButton();
            this.btnDeleteMapping = new DevExpress.XtraEditors.SimpleButton();
            this.gridControlMapping = new DevExpress.XtraGrid.GridControl();
            this.gridViewMapping = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.gcValue = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcColumn = new DevExpress.XtraGrid.Columns.GridColumn();
            ((System.ComponentModel.ISupportInitialize)(this.splitterControl)).BeginInit();
            this.splitterControl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grpColumns)).BeginInit();
            this.grpColumns.SuspendLayout();
            this.tlpColumns.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbColumns)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpMapping)).BeginInit();
            this.grpMapping.SuspendLayout();
            this.tlpMappings.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestStepTypes.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControlMapping)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewMapping)).BeginInit();
            this.SuspendLayout();
            // 
            // splitterControl
            // 
            resources.ApplyResources(this.splitterControl, "splitterControl");
            this.splitterControl.Horizontal = false;
            this.splitterControl.Name = "splitterControl";
            this.splitterControl.Panel1.Controls.Add(this.grpColumns);
            resources.ApplyResources(this.splitterControl.Panel1, "splitterControl.Panel1");
            this.splitterControl.Panel2.Controls.Add(this.grpMapping);
            resources.ApplyResources(this.splitterControl.Panel2, "splitterControl.Panel2");
            this.splitterControl.SplitterPosition = 203;
            // 
            // grpColumns
            // 
            this.grpColumns.Controls.Add(this.tlpColumns);
            resources.ApplyResources(this.grpColumns, "grpColumns");
            this.grpColumns.Name = "grpColumns";
            // 
            // tlpColumns
            // 
            resources.ApplyResources(this.tlpColumns, "tlpColumns");
            this.tlpColumns.Controls.Add(this.btnNewColumn, 3, 1);
            this.tlpColumns.Controls.Add(this.lbColumns, 1, 1);
            this.tlpColumns.Controls.Add(this.btnEditColumn, 3, 2);
            this.tlpColumns.Controls.Add(this.btnDeleteColumn, 3, 3);
            this.tlpColumns.Controls.Add(this.btnMoveUp, 3, 4);
            this.tlpColumns.Controls.Add(this.btnMoveDown, 3, 5);
            this.tlpColumns.Name = "tlpColumns";
            // 
            // btnNewColumn
            // 
            resources.ApplyResources(this.btnNewColumn, "btnNewColumn");
            this.btnNewColumn.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
            this.btnNewColumn.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnNewColumn.Name = "btnNewColumn";
            // 
            // lbColumns
            // 
            resources.ApplyResources(this.lbColumns, "lbColumns");
            this.lbColumns.Name = "lbColumns";
            this.tlpColumns.SetRowSpan(this.lbColumns, 6);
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
            // btnMoveUp
            // 
            resources.ApplyResources(this.btnMoveUp, "btnMoveUp");
            this.btnMoveUp.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.up_16;
            this.btnMoveUp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnMoveUp.Name = "btnMoveUp";
            // 
            // btnMoveDown
            // 
            resources.ApplyResources(this.btnMoveDown, "btnMoveDown");
            this.btnMoveDown.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.down_16;
            this.btnMoveDown.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnMoveDown.Name = "btnMoveDown";
            // 
            // grpMapping
            // 
            this.grpMapping.Controls.Add(this.tlpMappings);
            resources.ApplyResources(this.grpMapping, "grpMapping");
            this.grpMapping.Name = "grpMapping";
            // 
            // tlpMappings
            // 
            resources.ApplyResources(this.tlpMappings, "tlpMappings");
            this.tlpMappings.Controls.Add(this.lblTestStepTypes, 1, 1);
            this.tlpMappings.Controls.Add(this.cmbTestStepTypes, 2, 1);
            this.tlpMappings.Controls.Add(this.btnEditMapping, 5, 3);
            this.tlpMappings.Controls.Add(this.btnDeleteMapping, 5, 4);
            this.tlpMappings.Controls.Add(this.gridControlMapping, 1, 3);
            this.tlpMappings.Name = "tlpMappings";
            // 
            // lblTestStepTypes
            // 
            resources.ApplyResources(this.lblTestStepTypes, "lblTestStepTypes");
            this.lblTestStepTypes.Name = "lblTestStepTypes";
            // 
            // cmbTestStepTypes
            // 
            resources.ApplyResources(this.cmbTestStepTypes, "cmbTestStepTypes");
            this.cmbTestStepTypes.Name = "cmbTestStepTypes";
            this.cmbTestStepTypes.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbTestStepTypes.Properties.Buttons"))))});
            this.cmbTestStepTypes.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            // 
            // btnEditMapping
            // 
            resources.ApplyResources(this.btnEditMapping, "btnEditMapping");
            this.btnEditMapping.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
            this.btnEditMapping.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnEditMapping.Name = "btnEditMapping";
            // 
            // btnDeleteMapping
            // 
            resources.ApplyResources(this.btnDeleteMapping, "btnDeleteMapping");
            this.btnDeleteMapping.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
            this.btnDeleteMapping.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnDeleteMapping.Name = "btnDeleteMapping";
            // 
            // gridControlMapping
            // 
            this.tlpMappings.SetColumnSpan(this.gridControlMapping, 3);
            resources.ApplyResources(this.gridControlMapping, "gridControlMapping");
            this.gridControlMapping.MainView = this.gridViewMapping;
            this.gridControlMapping.Name = "gridControlMapping";
            this.tlpMappings.SetRowSpan(this.gridControlMapping, 3);
            this.gridControlMapping.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridViewMapping});
            // 
            // gridViewMapping
            // 
            this.gridViewMapping.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.gcValue,
            this.gcColumn});
            this.gridViewMapping.GridControl = this.gridControlMapping;
            this.gridViewMapping.Name = "gridViewMapping";
            this.gridViewMapping.OptionsBehavior.Editable = false;
            this.gridViewMapping.OptionsBehavior.ReadOnly = true;
            this.gridViewMapping.OptionsCustomization.AllowFilter = false;
            this.gridViewMapping.OptionsCustomization.AllowSort = false;
            this.gridViewMapping.OptionsMenu.EnableColumnMenu = false;
            this.gridViewMapping.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gridViewMapping.OptionsView.ShowGroupPanel = false;
            this.gridViewMapping.OptionsView.ShowIndicator = false;
            // 
            // gcValue
            // 
            resources.ApplyResources(this.gcValue, "gcValue");
            this.gcValue.FieldName = "Value.DisplayName";
            this.gcValue.Name = "gcValue";
            // 
            // gcColumn
            // 
            resources.ApplyResources(this.gcColumn, "gcColumn");
            this.gcColumn.FieldName = "Column.Name";
            this.gcColumn.Name = "gcColumn";
            // 
            // uctOptionsExportMapping
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.splitterControl);
            this.Name = "uctOptionsExportMapping";
            ((System.ComponentModel.ISupportInitialize)(this.splitterControl)).EndInit();
            this.splitterControl.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grpColumns)).EndInit();
            this.grpColumns.ResumeLayout(false);
            this.tlpColumns.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.lbColumns)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpMapping)).EndInit();
            this.grpMapping.ResumeLayout(false);
            this.tlpMappings.ResumeLayout(false);
            this.tlpMappings.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestStepTypes.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControlMapping)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewMapping)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        internal DevExpress.XtraEditors.SimpleButton btnDeleteMapping;
        internal DevExpress.XtraEditors.LabelControl lblTestStepTypes;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbTestStepTypes;
        internal System.Windows.Forms.TableLayoutPanel tlpMappings;
        internal DevExpress.XtraEditors.SimpleButton btnEditMapping;
        internal DevExpress.XtraEditors.GroupControl grpMapping;
        internal DevExpress.XtraEditors.SimpleButton btnMoveUp;
        internal DevExpress.XtraEditors.SimpleButton btnMoveDown;
        internal DevExpress.XtraEditors.SimpleButton btnDeleteColumn;
        internal DevExpress.XtraEditors.SimpleButton btnEditColumn;
        internal DevExpress.XtraEditors.SimpleButton btnNewColumn;
        internal System.Windows.Forms.TableLayoutPanel tlpColumns;
        internal DevExpress.XtraEditors.ListBoxControl lbColumns;
        internal DevExpress.XtraEditors.GroupControl grpColumns;
        private DevExpress.XtraEditors.SplitContainerControl splitterControl;
        private DevExpress.XtraGrid.GridControl gridControlMapping;
        private DevExpress.XtraGrid.Views.Grid.GridView gridViewMapping;
        private DevExpress.XtraGrid.Columns.GridColumn gcValue;
        private DevExpress.XtraGrid.Columns.GridColumn gcColumn;
    }
}
