namespace Talratra.Testplan.Common.CustomProperties.UI
{
	partial class uctOptionsProperties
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
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctOptionsProperties));
			this.splitterControl = new DevExpress.XtraEditors.SplitContainerControl();
			this.grpCommon = new DevExpress.XtraEditors.GroupControl();
			this.TableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
			this.btnNewCommon = new DevExpress.XtraEditors.SimpleButton();
			this.btnEditCommon = new DevExpress.XtraEditors.SimpleButton();
			this.btnDeleteCommon = new DevExpress.XtraEditors.SimpleButton();
			this.gridControlCommon = new DevExpress.XtraGrid.GridControl();
			this.gridViewCommon = new DevExpress.XtraGrid.Views.Grid.GridView();
			this.gcCommonRank = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcCommonName = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcCommonPropertyType = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcCommonTestStepType = new DevExpress.XtraGrid.Columns.GridColumn();
			this.btnUpCommon = new DevExpress.XtraEditors.SimpleButton();
			this.btnDownCommon = new DevExpress.XtraEditors.SimpleButton();
			this.grpValues = new DevExpress.XtraEditors.GroupControl();
			this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
			this.btnNewValue = new DevExpress.XtraEditors.SimpleButton();
			this.btnEditValue = new DevExpress.XtraEditors.SimpleButton();
			this.btnDeleteValue = new DevExpress.XtraEditors.SimpleButton();
			this.btnUpValue = new DevExpress.XtraEditors.SimpleButton();
			this.btnDownValue = new DevExpress.XtraEditors.SimpleButton();
			this.gridControlValue = new DevExpress.XtraGrid.GridControl();
			this.gridViewValue = new DevExpress.XtraGrid.Views.Grid.GridView();
			this.gcValueRank = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcValueName = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcValuePropertyType = new DevExpress.XtraGrid.Columns.GridColumn();
			((System.ComponentModel.ISupportInitialize)(this.splitterControl)).BeginInit();
			this.splitterControl.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.grpCommon)).BeginInit();
			this.grpCommon.SuspendLayout();
			this.TableLayoutPanel2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.gridControlCommon)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewCommon)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grpValues)).BeginInit();
			this.grpValues.SuspendLayout();
			this.TableLayoutPanel1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.gridControlValue)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewValue)).BeginInit();
			this.SuspendLayout();
			// 
			// splitterControl
			// 
			resources.ApplyResources(this.splitterControl, "splitterControl");
			this.splitterControl.Horizontal = false;
			this.splitterControl.Name = "splitterControl";
			this.splitterControl.Panel1.Controls.Add(this.grpCommon);
			this.splitterControl.Panel2.Controls.Add(this.grpValues);
			this.splitterControl.SplitterPosition = 271;
			// 
			// grpCommon
			// 
			this.grpCommon.Controls.Add(this.TableLayoutPanel2);
			resources.ApplyResources(this.grpCommon, "grpCommon");
			this.grpCommon.Name = "grpCommon";
			// 
			// TableLayoutPanel2
			// 
			resources.ApplyResources(this.TableLayoutPanel2, "TableLayoutPanel2");
			this.TableLayoutPanel2.Controls.Add(this.btnNewCommon, 3, 1);
			this.TableLayoutPanel2.Controls.Add(this.btnEditCommon, 3, 2);
			this.TableLayoutPanel2.Controls.Add(this.btnDeleteCommon, 3, 3);
			this.TableLayoutPanel2.Controls.Add(this.gridControlCommon, 1, 1);
			this.TableLayoutPanel2.Controls.Add(this.btnUpCommon, 3, 4);
			this.TableLayoutPanel2.Controls.Add(this.btnDownCommon, 3, 5);
			this.TableLayoutPanel2.Name = "TableLayoutPanel2";
			// 
			// btnNewCommon
			// 
			resources.ApplyResources(this.btnNewCommon, "btnNewCommon");
			this.btnNewCommon.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
			this.btnNewCommon.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnNewCommon.Name = "btnNewCommon";
			// 
			// btnEditCommon
			// 
			resources.ApplyResources(this.btnEditCommon, "btnEditCommon");
			this.btnEditCommon.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
			this.btnEditCommon.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnEditCommon.Name = "btnEditCommon";
			// 
			// btnDeleteCommon
			// 
			resources.ApplyResources(this.btnDeleteCommon, "btnDeleteCommon");
			this.btnDeleteCommon.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
			this.btnDeleteCommon.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnDeleteCommon.Name = "btnDeleteCommon";
			// 
			// gridControlCommon
			// 
			resources.ApplyResources(this.gridControlCommon, "gridControlCommon");
			this.gridControlCommon.MainView = this.gridViewCommon;
			this.gridControlCommon.Name = "gridControlCommon";
			this.TableLayoutPanel2.SetRowSpan(this.gridControlCommon, 6);
			this.gridControlCommon.ShowOnlyPredefinedDetails = true;
			this.gridControlCommon.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
			this.gridViewCommon});
			// 
			// gridViewCommon
			// 
			this.gridViewCommon.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
			this.gcCommonRank,
			this.gcCommonName,
			this.gcCommonPropertyType,
			this.gcCommonTestStepType});
			this.gridViewCommon.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
			this.gridViewCommon.GridControl = this.gridControlCommon;
			this.gridViewCommon.Name = "gridViewCommon";
			this.gridViewCommon.OptionsBehavior.Editable = false;
			this.gridViewCommon.OptionsBehavior.ReadOnly = true;
			this.gridViewCommon.OptionsCustomization.AllowFilter = false;
			this.gridViewCommon.OptionsCustomization.AllowSort = false;
			this.gridViewCommon.OptionsMenu.EnableColumnMenu = false;
			this.gridViewCommon.OptionsSelection.EnableAppearanceFocusedCell = false;
			this.gridViewCommon.OptionsView.ShowGroupPanel = false;
			this.gridViewCommon.OptionsView.ShowIndicator = false;
			// 
			// gcCommonRank
			// 
			resources.ApplyResources(this.gcCommonRank, "gcCommonRank");
			this.gcCommonRank.FieldName = "Rank";
			this.gcCommonRank.MaxWidth = 30;
			this.gcCommonRank.MinWidth = 30;
			this.gcCommonRank.Name = "gcCommonRank";
			// 
			// gcCommonName
			// 
			resources.ApplyResources(this.gcCommonName, "gcCommonName");
			this.gcCommonName.FieldName = "DisplayName";
			this.gcCommonName.Name = "gcCommonName";
			// 
			// gcCommonPropertyType
			// 
			resources.ApplyResources(this.gcCommonPropertyType, "gcCommonPropertyType");
			this.gcCommonPropertyType.FieldName = "PropertyType";
			this.gcCommonPropertyType.Name = "gcCommonPropertyType";
			// 
			// gcCommonTestStepType
			// 
			resources.ApplyResources(this.gcCommonTestStepType, "gcCommonTestStepType");
			this.gcCommonTestStepType.FieldName = "TestStepType";
			this.gcCommonTestStepType.Name = "gcCommonTestStepType";
			// 
			// btnUpCommon
			// 
			resources.ApplyResources(this.btnUpCommon, "btnUpCommon");
			this.btnUpCommon.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.up_16;
			this.btnUpCommon.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnUpCommon.Name = "btnUpCommon";
			// 
			// btnDownCommon
			// 
			resources.ApplyResources(this.btnDownCommon, "btnDownCommon");
			this.btnDownCommon.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.down_16;
			this.btnDownCommon.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnDownCommon.Name = "btnDownCommon";
			// 
			// grpValues
			// 
			this.grpValues.Controls.Add(this.TableLayoutPanel1);
			resources.ApplyResources(this.grpValues, "grpValues");
			this.grpValues.Name = "grpValues";
			// 
			// TableLayoutPanel1
			// 
			resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
			this.TableLayoutPanel1.Controls.Add(this.btnNewValue, 3, 1);
			this.TableLayoutPanel1.Controls.Add(this.btnEditValue, 3, 2);
			this.TableLayoutPanel1.Controls.Add(this.btnDeleteValue, 3, 3);
			this.TableLayoutPanel1.Controls.Add(this.btnUpValue, 3, 4);
			this.TableLayoutPanel1.Controls.Add(this.btnDownValue, 3, 5);
			this.TableLayoutPanel1.Controls.Add(this.gridControlValue, 1, 1);
			this.TableLayoutPanel1.Name = "TableLayoutPanel1";
			// 
			// btnNewValue
			// 
			resources.ApplyResources(this.btnNewValue, "btnNewValue");
			this.btnNewValue.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
			this.btnNewValue.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnNewValue.Name = "btnNewValue";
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
			// btnUpValue
			// 
			resources.ApplyResources(this.btnUpValue, "btnUpValue");
			this.btnUpValue.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.up_16;
			this.btnUpValue.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnUpValue.Name = "btnUpValue";
			// 
			// btnDownValue
			// 
			resources.ApplyResources(this.btnDownValue, "btnDownValue");
			this.btnDownValue.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.down_16;
			this.btnDownValue.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnDownValue.Name = "btnDownValue";
			// 
			// gridControlValue
			// 
			resources.ApplyResources(this.gridControlValue, "gridControlValue");
			this.gridControlValue.MainView = this.gridViewValue;
			this.gridControlValue.Name = "gridControlValue";
			this.TableLayoutPanel1.SetRowSpan(this.gridControlValue, 6);
			this.gridControlValue.ShowOnlyPredefinedDetails = true;
			this.gridControlValue.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
			this.gridViewValue});
			// 
			// gridViewValue
			// 
			this.gridViewValue.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
			this.gcValueRank,
			this.gcValueName,
			this.gcValuePropertyType});
			this.gridViewValue.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
			this.gridViewValue.GridControl = this.gridControlValue;
			this.gridViewValue.Name = "gridViewValue";
			this.gridViewValue.OptionsBehavior.Editable = false;
			this.gridViewValue.OptionsBehavior.ReadOnly = true;
			this.gridViewValue.OptionsCustomization.AllowFilter = false;
			this.gridViewValue.OptionsCustomization.AllowSort = false;
			this.gridViewValue.OptionsMenu.EnableColumnMenu = false;
			this.gridViewValue.OptionsSelection.EnableAppearanceFocusedCell = false;
			this.gridViewValue.OptionsView.ShowGroupPanel = false;
			this.gridViewValue.OptionsView.ShowIndicator = false;
			// 
			// gcValueRank
			// 
			resources.ApplyResources(this.gcValueRank, "gcValueRank");
			this.gcValueRank.FieldName = "Rank";
			this.gcValueRank.MaxWidth = 30;
			this.gcValueRank.MinWidth = 30;
			this.gcValueRank.Name = "gcValueRank";
			// 
			// gcValueName
			// 
			resources.ApplyResources(this.gcValueName, "gcValueName");
			this.gcValueName.FieldName = "DisplayName";
			this.gcValueName.Name = "gcValueName";
			// 
			// gcValuePropertyType
			// 
			resources.ApplyResources(this.gcValuePropertyType, "gcValuePropertyType");
			this.gcValuePropertyType.FieldName = "PropertyType";
			this.gcValuePropertyType.Name = "gcValuePropertyType";
			// 
			// uctOptionsProperties
			// 
			resources.ApplyResources(this, "$this");
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.splitterControl);
			this.Name = "uctOptionsProperties";
			((System.ComponentModel.ISupportInitialize)(this.splitterControl)).EndInit();
			this.splitterControl.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.grpCommon)).EndInit();
			this.grpCommon.ResumeLayout(false);
			this.TableLayoutPanel2.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.gridControlCommon)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewCommon)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grpValues)).EndInit();
			this.grpValues.ResumeLayout(false);
			this.TableLayoutPanel1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.gridControlValue)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewValue)).EndInit();
			this.ResumeLayout(false);

		}

		#endregion

		internal DevExpress.XtraEditors.SimpleButton btnDeleteValue;
		internal DevExpress.XtraEditors.SimpleButton btnDownValue;
		internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel2;
		internal DevExpress.XtraEditors.SimpleButton btnNewCommon;
		internal DevExpress.XtraEditors.SimpleButton btnEditCommon;
		internal DevExpress.XtraEditors.SimpleButton btnDeleteCommon;
		internal DevExpress.XtraEditors.SimpleButton btnUpCommon;
		internal DevExpress.XtraEditors.SimpleButton btnDownCommon;
		internal DevExpress.XtraEditors.SimpleButton btnNewValue;
		internal DevExpress.XtraEditors.SimpleButton btnEditValue;
		internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
		internal DevExpress.XtraEditors.SimpleButton btnUpValue;
		internal DevExpress.XtraEditors.GroupControl grpValues;
		internal DevExpress.XtraEditors.GroupControl grpCommon;
		private DevExpress.XtraEditors.SplitContainerControl splitterControl;
		private DevExpress.XtraGrid.GridControl gridControlCommon;
		private DevExpress.XtraGrid.Views.Grid.GridView gridViewCommon;
		private DevExpress.XtraGrid.Columns.GridColumn gcCommonRank;
		private DevExpress.XtraGrid.Columns.GridColumn gcCommonName;
		private DevExpress.XtraGrid.Columns.GridColumn gcCommonPropertyType;
		private DevExpress.XtraGrid.Columns.GridColumn gcCommonTestStepType;
		private DevExpress.XtraGrid.GridControl gridControlValue;
		private DevExpress.XtraGrid.Views.Grid.GridView gridViewValue;
		private DevExpress.XtraGrid.Columns.GridColumn gcValueRank;
		private DevExpress.XtraGrid.Columns.GridColumn gcValueName;
		private DevExpress.XtraGrid.Columns.GridColumn gcValuePropertyType;
	}
}
