using Talratra.Testplan.SolidWorks.Properties;
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Talratra.Testplan.SolidWorks.UI
{
    public partial class uctOptionsCommon : DevExpress.XtraEditors.XtraUserControl
    {

        // UserControl overrides dispose to clean up the component list.
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components = null;

        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(uctOptionsCommon));
            grpCommon = new DevExpress.XtraEditors.GroupControl();
            tlpCommon = new TableLayoutPanel();
            lblSettingsPath = new DevExpress.XtraEditors.LabelControl();
            piSettingsPath = new ControlPathInput();
            grpProperties = new DevExpress.XtraEditors.GroupControl();
            TableLayoutPanel1 = new TableLayoutPanel();
            btnAdd = new DevExpress.XtraEditors.SimpleButton();
            btnEdit = new DevExpress.XtraEditors.SimpleButton();
            btnDelete = new DevExpress.XtraEditors.SimpleButton();
            gridControl = new DevExpress.XtraGrid.GridControl();
            gridView = new DevExpress.XtraGrid.Views.Grid.GridView();
            colName = new DevExpress.XtraGrid.Columns.GridColumn();
            colInternalName = new DevExpress.XtraGrid.Columns.GridColumn();
            colSource = new DevExpress.XtraGrid.Columns.GridColumn();
            colRowIndex = new DevExpress.XtraGrid.Columns.GridColumn();
            grpBehaviour = new DevExpress.XtraEditors.GroupControl();
            tlpBehaviour = new TableLayoutPanel();
            chkUpdateDataOnRefresh = new DevExpress.XtraEditors.CheckEdit();
            tlpMain = new TableLayoutPanel();
            ((ISupportInitialize)grpCommon).BeginInit();
            grpCommon.SuspendLayout();
            tlpCommon.SuspendLayout();
            ((ISupportInitialize)grpProperties).BeginInit();
            grpProperties.SuspendLayout();
            TableLayoutPanel1.SuspendLayout();
            ((ISupportInitialize)gridControl).BeginInit();
            ((ISupportInitialize)gridView).BeginInit();
            ((ISupportInitialize)grpBehaviour).BeginInit();
            grpBehaviour.SuspendLayout();
            tlpBehaviour.SuspendLayout();
            ((ISupportInitialize)chkUpdateDataOnRefresh.Properties).BeginInit();
            tlpMain.SuspendLayout();
            SuspendLayout();
            // 
            // grpCommon
            // 
            grpCommon.Controls.Add(tlpCommon);
            resources.ApplyResources(grpCommon, "grpCommon");
            grpCommon.Name = "grpCommon";
            // 
            // tlpCommon
            // 
            resources.ApplyResources(tlpCommon, "tlpCommon");
            tlpCommon.Controls.Add(lblSettingsPath, 1, 1);
            tlpCommon.Controls.Add(piSettingsPath, 2, 1);
            tlpCommon.Name = "tlpCommon";
            // 
            // lblSettingsPath
            // 
            resources.ApplyResources(lblSettingsPath, "lblSettingsPath");
            lblSettingsPath.Name = "lblSettingsPath";
            // 
            // piSettingsPath
            // 
            resources.ApplyResources(piSettingsPath, "piSettingsPath");
            piSettingsPath.Name = "piSettingsPath";
            piSettingsPath.Path = "";
            // 
            // grpProperties
            // 
            grpProperties.Controls.Add(TableLayoutPanel1);
            resources.ApplyResources(grpProperties, "grpProperties");
            grpProperties.Name = "grpProperties";
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1");
            TableLayoutPanel1.Controls.Add(btnAdd, 3, 1);
            TableLayoutPanel1.Controls.Add(btnEdit, 3, 2);
            TableLayoutPanel1.Controls.Add(btnDelete, 3, 3);
            TableLayoutPanel1.Controls.Add(gridControl, 1, 1);
            TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // btnAdd
            // 
            resources.ApplyResources(btnAdd, "btnAdd");
            btnAdd.ImageOptions.Image = Resources.plus_16;
            btnAdd.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            btnAdd.Name = "btnAdd";
            // 
            // btnEdit
            // 
            resources.ApplyResources(btnEdit, "btnEdit");
            btnEdit.ImageOptions.Image = Resources.pencil_16;
            btnEdit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            btnEdit.Name = "btnEdit";
            // 
            // btnDelete
            // 
            resources.ApplyResources(btnDelete, "btnDelete");
            btnDelete.ImageOptions.Image = Resources.minus_16;
            btnDelete.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            btnDelete.Name = "btnDelete";
            // 
            // gridControl
            // 
            resources.ApplyResources(gridControl, "gridControl");
            gridControl.MainView = gridView;
            gridControl.Name = "gridControl";
            TableLayoutPanel1.SetRowSpan(gridControl, 4);
            gridControl.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { gridView });
            // 
            // gridView
            // 
            gridView.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] { colName, colInternalName, colSource, colRowIndex });
            gridView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
            gridView.GridControl = gridControl;
            gridView.Name = "gridView";
            gridView.OptionsBehavior.Editable = false;
            gridView.OptionsBehavior.ReadOnly = true;
            gridView.OptionsCustomization.AllowFilter = false;
            gridView.OptionsCustomization.AllowSort = false;
            gridView.OptionsMenu.EnableColumnMenu = false;
            gridView.OptionsSelection.EnableAppearanceFocusedCell = false;
            gridView.OptionsView.ShowGroupPanel = false;
            gridView.OptionsView.ShowIndicator = false;
            // 
            // colName
            // 
            resources.ApplyResources(colName, "colName");
            colName.FieldName = "Name";
            colName.Name = "colName";
            // 
            // colInternalName
            // 
            resources.ApplyResources(colInternalName, "colInternalName");
            colInternalName.FieldName = "Key";
            colInternalName.Name = "colInternalName";
            // 
            // colSource
            // 
            resources.ApplyResources(colSource, "colSource");
            colSource.FieldName = "Source.DisplayName";
            colSource.Name = "colSource";
            // 
            // colRowIndex
            // 
            resources.ApplyResources(colRowIndex, "colRowIndex");
            colRowIndex.FieldName = "Index";
            colRowIndex.Name = "colRowIndex";
            // 
            // grpBehaviour
            // 
            grpBehaviour.Controls.Add(tlpBehaviour);
            resources.ApplyResources(grpBehaviour, "grpBehaviour");
            grpBehaviour.Name = "grpBehaviour";
            // 
            // tlpBehaviour
            // 
            resources.ApplyResources(tlpBehaviour, "tlpBehaviour");
            tlpBehaviour.Controls.Add(chkUpdateDataOnRefresh, 1, 1);
            tlpBehaviour.Name = "tlpBehaviour";
            tlpBehaviour.SetColumnSpan(chkUpdateDataOnRefresh, 2);
            // 
            // chkUpdateDataOnRefresh
            // 
            resources.ApplyResources(chkUpdateDataOnRefresh, "chkUpdateDataOnRefresh");
            chkUpdateDataOnRefresh.Name = "chkUpdateDataOnRefresh";
            chkUpdateDataOnRefresh.Properties.Caption = resources.GetString("chkUpdateDataOnRefresh.Properties.Caption");
            // 
            // tlpMain
            // 
            resources.ApplyResources(tlpMain, "tlpMain");
            tlpMain.Controls.Add(grpBehaviour, 0, 1);
            tlpMain.Controls.Add(grpProperties, 0, 2);
            tlpMain.Controls.Add(grpCommon, 0, 0);
            tlpMain.Name = "tlpMain";
            // 
            // uctOptionsCommon
            // 
            resources.ApplyResources(this, "$this");
            AutoScaleMode = AutoScaleMode.Font;
            Controls.Add(tlpMain);
            Name = "uctOptionsCommon";
            ((ISupportInitialize)grpCommon).EndInit();
            grpCommon.ResumeLayout(false);
            tlpCommon.ResumeLayout(false);
            tlpCommon.PerformLayout();
            ((ISupportInitialize)grpProperties).EndInit();
            grpProperties.ResumeLayout(false);
            TableLayoutPanel1.ResumeLayout(false);
            ((ISupportInitialize)gridControl).EndInit();
            ((ISupportInitialize)gridView).EndInit();
            ((ISupportInitialize)grpBehaviour).EndInit();
            grpBehaviour.ResumeLayout(false);
            tlpBehaviour.ResumeLayout(false);
            ((ISupportInitialize)chkUpdateDataOnRefresh.Properties).EndInit();
            tlpMain.ResumeLayout(false);
            ResumeLayout(false);
        }

        internal DevExpress.XtraEditors.GroupControl grpProperties;
        internal TableLayoutPanel TableLayoutPanel1;
        internal DevExpress.XtraEditors.SimpleButton btnAdd;
        internal DevExpress.XtraEditors.SimpleButton btnEdit;
        internal DevExpress.XtraEditors.SimpleButton btnDelete;
        private DevExpress.XtraGrid.GridControl gridControl;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView;
        private DevExpress.XtraGrid.Columns.GridColumn colName;
        private DevExpress.XtraGrid.Columns.GridColumn colInternalName;
        private DevExpress.XtraGrid.Columns.GridColumn colSource;
        private DevExpress.XtraGrid.Columns.GridColumn colRowIndex;
        private DevExpress.XtraEditors.GroupControl grpCommon;
        private TableLayoutPanel tlpCommon;
        private DevExpress.XtraEditors.LabelControl lblSettingsPath;
        private ControlPathInput piSettingsPath;
        private DevExpress.XtraEditors.GroupControl grpBehaviour;
        private TableLayoutPanel tlpBehaviour;
        private DevExpress.XtraEditors.CheckEdit chkUpdateDataOnRefresh;
        private TableLayoutPanel tlpMain;
    }
}
