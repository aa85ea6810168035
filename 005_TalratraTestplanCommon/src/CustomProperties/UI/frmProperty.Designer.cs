namespace Talratra.Testplan.Common.CustomProperties.UI
{
    partial class frmProperty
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmProperty));
            this.btnNewValue = new DevExpress.XtraEditors.SimpleButton();
            this.lblDisplayName = new DevExpress.XtraEditors.LabelControl();
            this.lblPropertyType = new DevExpress.XtraEditors.LabelControl();
            this.txtDisplayName = new DevExpress.XtraEditors.TextEdit();
            this.cmbPropertyType = new DevExpress.XtraEditors.ComboBoxEdit();
            this.lblTestStepType = new DevExpress.XtraEditors.LabelControl();
            this.cmbTestStepType = new DevExpress.XtraEditors.ComboBoxEdit();
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.lblListValues = new DevExpress.XtraEditors.LabelControl();
            this.lblCalculationName = new DevExpress.XtraEditors.LabelControl();
            this.txtCalculationName = new DevExpress.XtraEditors.TextEdit();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.btnEditValue = new DevExpress.XtraEditors.SimpleButton();
            this.btnDeleteValue = new DevExpress.XtraEditors.SimpleButton();
            this.btnMoveUp = new DevExpress.XtraEditors.SimpleButton();
            this.btnMoveDown = new DevExpress.XtraEditors.SimpleButton();
            this.gridControl = new DevExpress.XtraGrid.GridControl();
            this.gridView = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.Id = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcDisplayText = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcRank = new DevExpress.XtraGrid.Columns.GridColumn();
            ((System.ComponentModel.ISupportInitialize)(this.txtDisplayName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbPropertyType.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestStepType.Properties)).BeginInit();
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtCalculationName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView)).BeginInit();
            this.SuspendLayout();
            // 
            // btnNewValue
            // 
            resources.ApplyResources(this.btnNewValue, "btnNewValue");
            this.btnNewValue.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
            this.btnNewValue.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnNewValue.Name = "btnNewValue";
            // 
            // lblDisplayName
            // 
            resources.ApplyResources(this.lblDisplayName, "lblDisplayName");
            this.lblDisplayName.Name = "lblDisplayName";
            // 
            // lblPropertyType
            // 
            resources.ApplyResources(this.lblPropertyType, "lblPropertyType");
            this.lblPropertyType.Name = "lblPropertyType";
            // 
            // txtDisplayName
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.txtDisplayName, 3);
            resources.ApplyResources(this.txtDisplayName, "txtDisplayName");
            this.txtDisplayName.Name = "txtDisplayName";
            // 
            // cmbPropertyType
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.cmbPropertyType, 3);
            resources.ApplyResources(this.cmbPropertyType, "cmbPropertyType");
            this.cmbPropertyType.Name = "cmbPropertyType";
            this.cmbPropertyType.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbPropertyType.Properties.Buttons"))))});
            this.cmbPropertyType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            // 
            // lblTestStepType
            // 
            resources.ApplyResources(this.lblTestStepType, "lblTestStepType");
            this.lblTestStepType.Name = "lblTestStepType";
            // 
            // cmbTestStepType
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.cmbTestStepType, 3);
            resources.ApplyResources(this.cmbTestStepType, "cmbTestStepType");
            this.cmbTestStepType.Name = "cmbTestStepType";
            this.cmbTestStepType.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbTestStepType.Properties.Buttons"))))});
            this.cmbTestStepType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.Controls.Add(this.lblDisplayName, 1, 1);
            this.TableLayoutPanel1.Controls.Add(this.lblPropertyType, 1, 5);
            this.TableLayoutPanel1.Controls.Add(this.txtDisplayName, 1, 2);
            this.TableLayoutPanel1.Controls.Add(this.cmbPropertyType, 1, 6);
            this.TableLayoutPanel1.Controls.Add(this.lblTestStepType, 1, 7);
            this.TableLayoutPanel1.Controls.Add(this.cmbTestStepType, 1, 8);
            this.TableLayoutPanel1.Controls.Add(this.lblListValues, 1, 9);
            this.TableLayoutPanel1.Controls.Add(this.lblCalculationName, 1, 3);
            this.TableLayoutPanel1.Controls.Add(this.txtCalculationName, 1, 4);
            this.TableLayoutPanel1.Controls.Add(this.btnCancel, 3, 18);
            this.TableLayoutPanel1.Controls.Add(this.btnOK, 1, 18);
            this.TableLayoutPanel1.Controls.Add(this.btnNewValue, 5, 10);
            this.TableLayoutPanel1.Controls.Add(this.btnEditValue, 5, 11);
            this.TableLayoutPanel1.Controls.Add(this.btnDeleteValue, 5, 12);
            this.TableLayoutPanel1.Controls.Add(this.btnMoveUp, 5, 13);
            this.TableLayoutPanel1.Controls.Add(this.btnMoveDown, 5, 14);
            this.TableLayoutPanel1.Controls.Add(this.gridControl, 1, 10);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // lblListValues
            // 
            resources.ApplyResources(this.lblListValues, "lblListValues");
            this.lblListValues.Name = "lblListValues";
            // 
            // lblCalculationName
            // 
            resources.ApplyResources(this.lblCalculationName, "lblCalculationName");
            this.lblCalculationName.Name = "lblCalculationName";
            // 
            // txtCalculationName
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.txtCalculationName, 3);
            resources.ApplyResources(this.txtCalculationName, "txtCalculationName");
            this.txtCalculationName.Name = "txtCalculationName";
            // 
            // btnCancel
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.btnCancel, 3);
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.TableLayoutPanel1.SetColumnSpan(this.btnOK, 2);
            this.btnOK.Name = "btnOK";
            // 
            // btnEditValue
            // 
            resources.ApplyResources(this.btnEditValue, "btnEditValue");
            this.btnEditValue.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
            this.btnEditValue.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnEditValue.Name = "btnEditValue";
            // 
            // btnDeleteValue
            // 
            resources.ApplyResources(this.btnDeleteValue, "btnDeleteValue");
            this.btnDeleteValue.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
            this.btnDeleteValue.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnDeleteValue.Name = "btnDeleteValue";
            // 
            // btnMoveUp
            // 
            resources.ApplyResources(this.btnMoveUp, "btnMoveUp");
            this.btnMoveUp.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.up_16;
            this.btnMoveUp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnMoveUp.Name = "btnMoveUp";
            // 
            // btnMoveDown
            // 
            resources.ApplyResources(this.btnMoveDown, "btnMoveDown");
            this.btnMoveDown.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.down_16;
            this.btnMoveDown.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnMoveDown.Name = "btnMoveDown";
            // 
            // gridControl
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.gridControl, 3);
            resources.ApplyResources(this.gridControl, "gridControl");
            this.gridControl.MainView = this.gridView;
            this.gridControl.Name = "gridControl";
            this.TableLayoutPanel1.SetRowSpan(this.gridControl, 7);
            this.gridControl.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView});
            // 
            // gridView
            // 
            this.gridView.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.Id,
            this.gcDisplayText,
            this.gcRank});
            this.gridView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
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
            // 
            // Id
            // 
            resources.ApplyResources(this.Id, "Id");
            this.Id.FieldName = "Id";
            this.Id.MaxWidth = 30;
            this.Id.MinWidth = 30;
            this.Id.Name = "Id";
            // 
            // gcDisplayText
            // 
            resources.ApplyResources(this.gcDisplayText, "gcDisplayText");
            this.gcDisplayText.FieldName = "DisplayName";
            this.gcDisplayText.Name = "gcDisplayText";
            // 
            // gcRank
            // 
            resources.ApplyResources(this.gcRank, "gcRank");
            this.gcRank.FieldName = "Rank";
            this.gcRank.Name = "gcRank";
            this.gcRank.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value;
            // 
            // frmProperty
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.TableLayoutPanel1);
            this.Name = "frmProperty";
            ((System.ComponentModel.ISupportInitialize)(this.txtDisplayName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbPropertyType.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestStepType.Properties)).EndInit();
            this.TableLayoutPanel1.ResumeLayout(false);
            this.TableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtCalculationName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView)).EndInit();
            this.ResumeLayout(false);
        }

        internal DevExpress.XtraEditors.SimpleButton btnNewValue;
        internal DevExpress.XtraEditors.LabelControl lblDisplayName;
        internal DevExpress.XtraEditors.LabelControl lblPropertyType;
        internal DevExpress.XtraEditors.TextEdit txtDisplayName;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbPropertyType;
        internal DevExpress.XtraEditors.LabelControl lblTestStepType;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbTestStepType;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
        internal DevExpress.XtraEditors.SimpleButton btnOK;
        internal DevExpress.XtraEditors.LabelControl lblListValues;
        internal DevExpress.XtraEditors.SimpleButton btnEditValue;
        internal DevExpress.XtraEditors.SimpleButton btnDeleteValue;
        internal DevExpress.XtraEditors.SimpleButton btnMoveUp;
        internal DevExpress.XtraEditors.SimpleButton btnMoveDown;
        internal DevExpress.XtraEditors.LabelControl lblCalculationName;
        internal DevExpress.XtraEditors.TextEdit txtCalculationName;
        private DevExpress.XtraGrid.GridControl gridControl;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView;
        private DevExpress.XtraGrid.Columns.GridColumn Id;
        private DevExpress.XtraGrid.Columns.GridColumn gcDisplayText;
        private DevExpress.XtraGrid.Columns.GridColumn gcRank;
    }
}
