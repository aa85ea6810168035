using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;

namespace Talratra.Testplan.Common.CommonTolerances.UI
{
    partial class uctPrecisionSet
    {
        private IContainer components;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel;
        internal DevExpress.XtraEditors.SimpleButton btnNew;
        internal DevExpress.XtraEditors.SimpleButton btnEdit;
        internal DevExpress.XtraEditors.SimpleButton btnDelete;
        private DevExpress.XtraGrid.GridControl gridControlPrecision;
        private DevExpress.XtraGrid.Views.Grid.GridView gridViewPrecision;
        private DevExpress.XtraGrid.Columns.GridColumn gcPrecision;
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctPrecisionSet));
            this.TableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.btnNew = new DevExpress.XtraEditors.SimpleButton();
            this.btnEdit = new DevExpress.XtraEditors.SimpleButton();
            this.btnDelete = new DevExpress.XtraEditors.SimpleButton();
            this.gridControlPrecision = new DevExpress.XtraGrid.GridControl();
            this.gridViewPrecision = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.gcPrecision = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcDeviation = new DevExpress.XtraGrid.Columns.GridColumn();
            this.TableLayoutPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridControlPrecision)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewPrecision)).BeginInit();
            this.SuspendLayout();
            // 
            // TableLayoutPanel
            // 
            resources.ApplyResources(this.TableLayoutPanel, "TableLayoutPanel");
            this.TableLayoutPanel.Controls.Add(this.btnNew, 2, 0);
            this.TableLayoutPanel.Controls.Add(this.btnEdit, 2, 1);
            this.TableLayoutPanel.Controls.Add(this.btnDelete, 2, 2);
            this.TableLayoutPanel.Controls.Add(this.gridControlPrecision, 0, 0);
            this.TableLayoutPanel.Name = "TableLayoutPanel";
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
            // gridControlPrecision
            // 
            resources.ApplyResources(this.gridControlPrecision, "gridControlPrecision");
            this.gridControlPrecision.MainView = this.gridViewPrecision;
            this.gridControlPrecision.Name = "gridControlPrecision";
            this.TableLayoutPanel.SetRowSpan(this.gridControlPrecision, 4);
            this.gridControlPrecision.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridViewPrecision});
            // 
            // gridViewPrecision
            // 
            this.gridViewPrecision.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.gcPrecision,
            this.gcDeviation});
            this.gridViewPrecision.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
            this.gridViewPrecision.GridControl = this.gridControlPrecision;
            this.gridViewPrecision.Name = "gridViewPrecision";
            this.gridViewPrecision.OptionsBehavior.Editable = false;
            this.gridViewPrecision.OptionsBehavior.ReadOnly = true;
            this.gridViewPrecision.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gridViewPrecision.OptionsView.ShowGroupPanel = false;
            this.gridViewPrecision.OptionsView.ShowIndicator = false;
            // 
            // gcPrecision
            // 
            resources.ApplyResources(this.gcPrecision, "gcPrecision");
            this.gcPrecision.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.gcPrecision.FieldName = "Precision";
            this.gcPrecision.Name = "gcPrecision";
            this.gcPrecision.OptionsColumn.ReadOnly = true;
            // 
            // gcDeviation
            // 
            resources.ApplyResources(this.gcDeviation, "gcDeviation");
            this.gcDeviation.DisplayFormat.FormatString = "####0.########";
            this.gcDeviation.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.gcDeviation.FieldName = "Deviation";
            this.gcDeviation.Name = "gcDeviation";
            this.gcDeviation.OptionsColumn.ReadOnly = true;
            // 
            // uctPrecisionSet
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.TableLayoutPanel);
            this.Name = "uctPrecisionSet";
            this.TableLayoutPanel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridControlPrecision)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewPrecision)).EndInit();
            this.ResumeLayout(false);

        }
    }
}
