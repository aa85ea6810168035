namespace Talratra.Testplan.Common.CommonTolerances.UI
{
	partial class frmPropertyFilters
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
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPropertyFilters));
			this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
			this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
			this.gridFilterItems = new DevExpress.XtraGrid.GridControl();
			this.viewItems = new DevExpress.XtraGrid.Views.Grid.GridView();
			this.colProperty = new DevExpress.XtraGrid.Columns.GridColumn();
			this.colValue = new DevExpress.XtraGrid.Columns.GridColumn();
			this.btnNewFilter = new DevExpress.XtraEditors.SimpleButton();
			this.btnEditFilter = new DevExpress.XtraEditors.SimpleButton();
			this.btnDeleteFilter = new DevExpress.XtraEditors.SimpleButton();
			this.btnOK = new DevExpress.XtraEditors.SimpleButton();
			this.tlpMain.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.gridFilterItems)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.viewItems)).BeginInit();
			this.SuspendLayout();
			// 
			// tlpMain
			// 
			resources.ApplyResources(this.tlpMain, "tlpMain");
			this.tlpMain.Controls.Add(this.btnCancel, 2, 6);
			this.tlpMain.Controls.Add(this.gridFilterItems, 1, 1);
			this.tlpMain.Controls.Add(this.btnNewFilter, 4, 1);
			this.tlpMain.Controls.Add(this.btnEditFilter, 4, 2);
			this.tlpMain.Controls.Add(this.btnDeleteFilter, 4, 3);
			this.tlpMain.Controls.Add(this.btnOK, 1, 6);
			this.tlpMain.Name = "tlpMain";
			// 
			// btnCancel
			// 
			this.tlpMain.SetColumnSpan(this.btnCancel, 3);
			resources.ApplyResources(this.btnCancel, "btnCancel");
			this.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			// 
			// gridFilterItems
			// 
			this.tlpMain.SetColumnSpan(this.gridFilterItems, 2);
			resources.ApplyResources(this.gridFilterItems, "gridFilterItems");
			this.gridFilterItems.MainView = this.viewItems;
			this.gridFilterItems.Name = "gridFilterItems";
			this.tlpMain.SetRowSpan(this.gridFilterItems, 4);
			this.gridFilterItems.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
			this.viewItems});
			// 
			// viewItems
			// 
			this.viewItems.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
			this.colProperty,
			this.colValue});
			this.viewItems.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
			this.viewItems.GridControl = this.gridFilterItems;
			this.viewItems.Name = "viewItems";
			this.viewItems.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
			this.viewItems.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False;
			this.viewItems.OptionsBehavior.Editable = false;
			this.viewItems.OptionsBehavior.ReadOnly = true;
			this.viewItems.OptionsCustomization.AllowFilter = false;
			this.viewItems.OptionsCustomization.AllowSort = false;
			this.viewItems.OptionsMenu.EnableColumnMenu = false;
			this.viewItems.OptionsView.ShowGroupPanel = false;
			this.viewItems.OptionsView.ShowIndicator = false;
			// 
			// colProperty
			// 
			resources.ApplyResources(this.colProperty, "colProperty");
			this.colProperty.FieldName = "PropertyName";
			this.colProperty.Name = "colProperty";
			this.colProperty.OptionsColumn.AllowEdit = false;
			// 
			// colValue
			// 
			resources.ApplyResources(this.colValue, "colValue");
			this.colValue.FieldName = "Value";
			this.colValue.Name = "colValue";
			this.colValue.OptionsColumn.AllowEdit = false;
			// 
			// btnNewFilter
			// 
			resources.ApplyResources(this.btnNewFilter, "btnNewFilter");
			this.btnNewFilter.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
			this.btnNewFilter.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnNewFilter.Name = "btnNewFilter";
			this.btnNewFilter.Click += new System.EventHandler(this.btnNewFilter_Click);
			// 
			// btnEditFilter
			// 
			resources.ApplyResources(this.btnEditFilter, "btnEditFilter");
			this.btnEditFilter.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
			this.btnEditFilter.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnEditFilter.Name = "btnEditFilter";
			this.btnEditFilter.Click += new System.EventHandler(this.btnEditFilter_Click);
			// 
			// btnDeleteFilter
			// 
			resources.ApplyResources(this.btnDeleteFilter, "btnDeleteFilter");
			this.btnDeleteFilter.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
			this.btnDeleteFilter.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnDeleteFilter.Name = "btnDeleteFilter";
			this.btnDeleteFilter.Click += new System.EventHandler(this.btnDeleteFilter_Click);
			// 
			// btnOK
			// 
			resources.ApplyResources(this.btnOK, "btnOK");
			this.btnOK.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
			this.btnOK.Name = "btnOK";
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			// 
			// frmPropertyFilters
			// 
			resources.ApplyResources(this, "$this");
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.tlpMain);
			this.IconOptions.Icon = ((System.Drawing.Icon)(resources.GetObject("frmPropertyFilters.IconOptions.Icon")));
			this.Name = "frmPropertyFilters";
			this.tlpMain.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.gridFilterItems)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.viewItems)).EndInit();
			this.ResumeLayout(false);
		}

		#endregion

		private System.Windows.Forms.TableLayoutPanel tlpMain;
		private DevExpress.XtraEditors.SimpleButton btnCancel;
		private DevExpress.XtraGrid.GridControl gridFilterItems;
		private DevExpress.XtraGrid.Views.Grid.GridView viewItems;
		private DevExpress.XtraEditors.SimpleButton btnNewFilter;
		private DevExpress.XtraEditors.SimpleButton btnEditFilter;
		private DevExpress.XtraEditors.SimpleButton btnDeleteFilter;
		private DevExpress.XtraGrid.Columns.GridColumn colProperty;
		private DevExpress.XtraGrid.Columns.GridColumn colValue;
		private DevExpress.XtraEditors.SimpleButton btnOK;
	}
}
