using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;

namespace Talratra.Testplan.Common.CommonTolerances.UI
{
    partial class uctTableSet
    {
        private IContainer components;
        internal System.Windows.Forms.TableLayoutPanel tableLayoutPanel;
        internal DevExpress.XtraEditors.SimpleButton btnNew;
        internal DevExpress.XtraEditors.SimpleButton btnEdit;
        internal DevExpress.XtraEditors.SimpleButton btnDelete;
        private DevExpress.XtraGrid.GridControl gridControlTableSet;
        private DevExpress.XtraGrid.Views.Grid.GridView gridViewTableSet;
        private DevExpress.XtraGrid.Columns.GridColumn gcMinValue;
        private DevExpress.XtraGrid.Columns.GridColumn gcMaxValue;
        private DevExpress.XtraGrid.Columns.GridColumn gcDeviation;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctTableSet));
            this.tableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.btnNew = new DevExpress.XtraEditors.SimpleButton();
            this.btnEdit = new DevExpress.XtraEditors.SimpleButton();
            this.btnDelete = new DevExpress.XtraEditors.SimpleButton();
            this.gridControlTableSet = new DevExpress.XtraGrid.GridControl();
            this.gridViewTableSet = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.gcMinValue = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcMaxValue = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcDeviation = new DevExpress.XtraGrid.Columns.GridColumn();
            this.tableLayoutPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridControlTableSet)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewTableSet)).BeginInit();
            this.SuspendLayout();
            // 
            // tableLayoutPanel
            // 
            resources.ApplyResources(this.tableLayoutPanel, "tableLayoutPanel");
            this.tableLayoutPanel.Controls.Add(this.btnNew, 2, 0);
            this.tableLayoutPanel.Controls.Add(this.btnEdit, 2, 1);
            this.tableLayoutPanel.Controls.Add(this.btnDelete, 2, 2);
            this.tableLayoutPanel.Controls.Add(this.gridControlTableSet, 0, 0);
            this.tableLayoutPanel.Name = "tableLayoutPanel";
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
            // gridControlTableSet
            // 
            resources.ApplyResources(this.gridControlTableSet, "gridControlTableSet");
            this.gridControlTableSet.MainView = this.gridViewTableSet;
            this.gridControlTableSet.Name = "gridControlTableSet";
            this.tableLayoutPanel.SetRowSpan(this.gridControlTableSet, 4);
            this.gridControlTableSet.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridViewTableSet});
            // 
            // gridViewTableSet
            // 
            this.gridViewTableSet.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.gcMinValue,
            this.gcMaxValue,
            this.gcDeviation});
            this.gridViewTableSet.GridControl = this.gridControlTableSet;
            this.gridViewTableSet.Name = "gridViewTableSet";
            this.gridViewTableSet.OptionsBehavior.Editable = false;
            this.gridViewTableSet.OptionsBehavior.ReadOnly = true;
            this.gridViewTableSet.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gridViewTableSet.OptionsView.ShowGroupPanel = false;
            this.gridViewTableSet.OptionsView.ShowIndicator = false;
            // 
            // gcMinValue
            // 
            resources.ApplyResources(this.gcMinValue, "gcMinValue");
            this.gcMinValue.DisplayFormat.FormatString = "####0.########";
            this.gcMinValue.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.gcMinValue.FieldName = "MinValue";
            this.gcMinValue.Name = "gcMinValue";
            // 
            // gcMaxValue
            // 
            resources.ApplyResources(this.gcMaxValue, "gcMaxValue");
            this.gcMaxValue.DisplayFormat.FormatString = "####0.########";
            this.gcMaxValue.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.gcMaxValue.FieldName = "MaxValue";
            this.gcMaxValue.Name = "gcMaxValue";
            // 
            // gcDeviation
            // 
            resources.ApplyResources(this.gcDeviation, "gcDeviation");
            this.gcDeviation.DisplayFormat.FormatString = "####0.########";
            this.gcDeviation.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.gcDeviation.FieldName = "UpperDeviation";
            this.gcDeviation.Name = "gcDeviation";
            // 
            // uctTableSet
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tableLayoutPanel);
            this.Name = "uctTableSet";
            this.tableLayoutPanel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridControlTableSet)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewTableSet)).EndInit();
            this.ResumeLayout(false);

        }
    }
}
