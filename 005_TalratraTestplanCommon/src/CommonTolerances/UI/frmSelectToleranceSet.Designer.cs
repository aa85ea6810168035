namespace Talratra.Testplan.Common.CommonTolerances.UI
{
	partial class frmSelectToleranceSet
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

		#region Windows Form Designer generated code

		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmSelectToleranceSet));
			this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
			this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
			this.btnSelect = new DevExpress.XtraEditors.SimpleButton();
			this.gridControlGroup = new DevExpress.XtraGrid.GridControl();
			this.gridViewGroup = new DevExpress.XtraGrid.Views.Grid.GridView();
			this.gcName = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcDimensionClass = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcDefinitionType = new DevExpress.XtraGrid.Columns.GridColumn();
			this.TableLayoutPanel1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.gridControlGroup)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewGroup)).BeginInit();
			this.SuspendLayout();
			// 
			// TableLayoutPanel1
			// 
			resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
			this.TableLayoutPanel1.Controls.Add(this.btnCancel, 4, 3);
			this.TableLayoutPanel1.Controls.Add(this.btnSelect, 3, 3);
			this.TableLayoutPanel1.Controls.Add(this.gridControlGroup, 1, 1);
			this.TableLayoutPanel1.Name = "TableLayoutPanel1";
			// 
			// btnCancel
			// 
			resources.ApplyResources(this.btnCancel, "btnCancel");
			this.btnCancel.Name = "btnCancel";
			// 
			// btnSelect
			// 
			resources.ApplyResources(this.btnSelect, "btnSelect");
			this.btnSelect.Name = "btnSelect";
			// 
			// gridControlGroup
			// 
			this.TableLayoutPanel1.SetColumnSpan(this.gridControlGroup, 4);
			resources.ApplyResources(this.gridControlGroup, "gridControlGroup");
			this.gridControlGroup.MainView = this.gridViewGroup;
			this.gridControlGroup.Name = "gridControlGroup";
			this.gridControlGroup.ShowOnlyPredefinedDetails = true;
			this.gridControlGroup.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
			this.gridViewGroup});
			// 
			// gridViewGroup
			// 
			this.gridViewGroup.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
			this.gcName,
			this.gcDimensionClass,
			this.gcDefinitionType});
			this.gridViewGroup.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
			this.gridViewGroup.GridControl = this.gridControlGroup;
			this.gridViewGroup.Name = "gridViewGroup";
			this.gridViewGroup.OptionsBehavior.Editable = false;
			this.gridViewGroup.OptionsBehavior.ReadOnly = true;
			this.gridViewGroup.OptionsFind.AlwaysVisible = true;
			this.gridViewGroup.OptionsSelection.EnableAppearanceFocusedCell = false;
			this.gridViewGroup.OptionsSelection.MultiSelect = true;
			this.gridViewGroup.OptionsView.ShowGroupPanel = false;
			this.gridViewGroup.OptionsView.ShowIndicator = false;
			// 
			// gcName
			// 
			resources.ApplyResources(this.gcName, "gcName");
			this.gcName.FieldName = "Name";
			this.gcName.Name = "gcName";
			// 
			// gcDimensionClass
			// 
			resources.ApplyResources(this.gcDimensionClass, "gcDimensionClass");
			this.gcDimensionClass.FieldName = "DimensionClass";
			this.gcDimensionClass.Name = "gcDimensionClass";
			// 
			// gcDefinitionType
			// 
			resources.ApplyResources(this.gcDefinitionType, "gcDefinitionType");
			this.gcDefinitionType.FieldName = "DefinitionType";
			this.gcDefinitionType.Name = "gcDefinitionType";
			// 
			// frmSelectToleranceSet
			// 
			resources.ApplyResources(this, "$this");
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.TableLayoutPanel1);
			this.Name = "frmSelectToleranceSet";
			this.TableLayoutPanel1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.gridControlGroup)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewGroup)).EndInit();
			this.ResumeLayout(false);
		}

		#endregion

		internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
		internal DevExpress.XtraEditors.SimpleButton btnCancel;
		internal DevExpress.XtraEditors.SimpleButton btnSelect;
		private DevExpress.XtraGrid.GridControl gridControlGroup;
		private DevExpress.XtraGrid.Views.Grid.GridView gridViewGroup;
		private DevExpress.XtraGrid.Columns.GridColumn gcName;
		private DevExpress.XtraGrid.Columns.GridColumn gcDimensionClass;
		private DevExpress.XtraGrid.Columns.GridColumn gcDefinitionType;
	}
}
