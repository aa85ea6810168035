namespace Talratra.Testplan.Common.CommonTolerances.UI
{
	partial class uctOptionsCommonTolerances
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
    /// Required method for Designer support - do not modify 
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctOptionsCommonTolerances));
			this.btnDeleteSet = new DevExpress.XtraEditors.SimpleButton();
			this.TableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
			this.lblHeaderAssSets = new DevExpress.XtraEditors.LabelControl();
			this.btnRemoveSet = new DevExpress.XtraEditors.SimpleButton();
			this.btnEditClass = new DevExpress.XtraEditors.SimpleButton();
			this.btnAddSet = new DevExpress.XtraEditors.SimpleButton();
			this.btnDeleteClass = new DevExpress.XtraEditors.SimpleButton();
			this.lblHeaderClass = new DevExpress.XtraEditors.LabelControl();
			this.btnNewClass = new DevExpress.XtraEditors.SimpleButton();
			this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
			this.btnNewSet = new DevExpress.XtraEditors.SimpleButton();
			this.btnEditSet = new DevExpress.XtraEditors.SimpleButton();
			this.grpSets = new DevExpress.XtraEditors.GroupControl();
			this.grpClasses = new DevExpress.XtraEditors.GroupControl();
			this.gridControlClass = new DevExpress.XtraGrid.GridControl();
			this.gridViewClass = new DevExpress.XtraGrid.Views.Grid.GridView();
			this.gcClassDefinitionId = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcName = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcType = new DevExpress.XtraGrid.Columns.GridColumn();
			this.repositoryItemTextEdit = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
			this.gridControlClassSet = new DevExpress.XtraGrid.GridControl();
			this.gridViewClassSet = new DevExpress.XtraGrid.Views.Grid.GridView();
			this.gcAssSetName = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcAssSetDimensionClass = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcAssSetType = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gridControlSet = new DevExpress.XtraGrid.GridControl();
			this.gridViewSet = new DevExpress.XtraGrid.Views.Grid.GridView();
			this.gcSetName = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcSetDimensionClass = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcSetDefinitionType = new DevExpress.XtraGrid.Columns.GridColumn();
			this.gcSetType = new DevExpress.XtraGrid.Columns.GridColumn();
			this.repositoryItemTextEdit1 = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
			this.gcSetId = new DevExpress.XtraGrid.Columns.GridColumn();
			this.splitterControl = new DevExpress.XtraEditors.SplitContainerControl();
			this.TableLayoutPanel2.SuspendLayout();
			this.TableLayoutPanel1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.grpSets)).BeginInit();
			this.grpSets.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.grpClasses)).BeginInit();
			this.grpClasses.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.gridControlClass)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewClass)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.gridControlClassSet)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewClassSet)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.gridControlSet)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewSet)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.splitterControl)).BeginInit();
			this.splitterControl.SuspendLayout();
			this.SuspendLayout();
			// 
			// btnDeleteSet
			// 
			resources.ApplyResources(this.btnDeleteSet, "btnDeleteSet");
			this.btnDeleteSet.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.set_delete;
			this.btnDeleteSet.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnDeleteSet.Name = "btnDeleteSet";
			// 
			// TableLayoutPanel2
			// 
			resources.ApplyResources(this.TableLayoutPanel2, "TableLayoutPanel2");
			this.TableLayoutPanel2.Controls.Add(this.lblHeaderAssSets, 5, 1);
			this.TableLayoutPanel2.Controls.Add(this.btnRemoveSet, 3, 7);
			this.TableLayoutPanel2.Controls.Add(this.btnEditClass, 3, 3);
			this.TableLayoutPanel2.Controls.Add(this.btnAddSet, 3, 6);
			this.TableLayoutPanel2.Controls.Add(this.btnDeleteClass, 3, 4);
			this.TableLayoutPanel2.Controls.Add(this.lblHeaderClass, 1, 1);
			this.TableLayoutPanel2.Controls.Add(this.btnNewClass, 3, 2);
			this.TableLayoutPanel2.Controls.Add(this.gridControlClass, 1, 2);
			this.TableLayoutPanel2.Controls.Add(this.gridControlClassSet, 5, 2);
			this.TableLayoutPanel2.Name = "TableLayoutPanel2";
			// 
			// lblHeaderAssSets
			// 
			resources.ApplyResources(this.lblHeaderAssSets, "lblHeaderAssSets");
			this.lblHeaderAssSets.Name = "lblHeaderAssSets";
			// 
			// btnRemoveSet
			// 
			resources.ApplyResources(this.btnRemoveSet, "btnRemoveSet");
			this.btnRemoveSet.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.set_remove;
			this.btnRemoveSet.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnRemoveSet.Name = "btnRemoveSet";
			// 
			// btnEditClass
			// 
			resources.ApplyResources(this.btnEditClass, "btnEditClass");
			this.btnEditClass.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.class_edit;
			this.btnEditClass.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnEditClass.Name = "btnEditClass";
			// 
			// btnAddSet
			// 
			resources.ApplyResources(this.btnAddSet, "btnAddSet");
			this.btnAddSet.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.set_add;
			this.btnAddSet.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnAddSet.Name = "btnAddSet";
			// 
			// btnDeleteClass
			// 
			resources.ApplyResources(this.btnDeleteClass, "btnDeleteClass");
			this.btnDeleteClass.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.class_delete;
			this.btnDeleteClass.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnDeleteClass.Name = "btnDeleteClass";
			// 
			// lblHeaderClass
			// 
			resources.ApplyResources(this.lblHeaderClass, "lblHeaderClass");
			this.lblHeaderClass.Name = "lblHeaderClass";
			// 
			// btnNewClass
			// 
			resources.ApplyResources(this.btnNewClass, "btnNewClass");
			this.btnNewClass.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.class_new;
			this.btnNewClass.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnNewClass.Name = "btnNewClass";
			// 
			// TableLayoutPanel1
			// 
			resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
			this.TableLayoutPanel1.Controls.Add(this.btnNewSet, 3, 1);
			this.TableLayoutPanel1.Controls.Add(this.btnDeleteSet, 3, 3);
			this.TableLayoutPanel1.Controls.Add(this.btnEditSet, 3, 2);
			this.TableLayoutPanel1.Controls.Add(this.gridControlSet, 1, 1);
			this.TableLayoutPanel1.Name = "TableLayoutPanel1";
			// 
			// btnNewSet
			// 
			resources.ApplyResources(this.btnNewSet, "btnNewSet");
			this.btnNewSet.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.set_new;
			this.btnNewSet.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnNewSet.Name = "btnNewSet";
			// 
			// btnEditSet
			// 
			resources.ApplyResources(this.btnEditSet, "btnEditSet");
			this.btnEditSet.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.set_edit;
			this.btnEditSet.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
			this.btnEditSet.Name = "btnEditSet";
			// 
			// grpSets
			// 
			this.grpSets.Controls.Add(this.TableLayoutPanel1);
			resources.ApplyResources(this.grpSets, "grpSets");
			this.grpSets.Name = "grpSets";
			// 
			// grpClasses
			// 
			this.grpClasses.Controls.Add(this.TableLayoutPanel2);
			resources.ApplyResources(this.grpClasses, "grpClasses");
			this.grpClasses.Name = "grpClasses";
			// 
			// gridControlClass
			// 
			resources.ApplyResources(this.gridControlClass, "gridControlClass");
			this.gridControlClass.MainView = this.gridViewClass;
			this.gridControlClass.Name = "gridControlClass";
			this.gridControlClass.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.repositoryItemTextEdit});
			this.TableLayoutPanel2.SetRowSpan(this.gridControlClass, 6);
			this.gridControlClass.ShowOnlyPredefinedDetails = true;
			this.gridControlClass.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridViewClass});
			// 
			// gridViewClass
			// 
			this.gridViewClass.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.gcClassDefinitionId,
            this.gcName,
            this.gcType});
			this.gridViewClass.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
			this.gridViewClass.GridControl = this.gridControlClass;
			this.gridViewClass.Name = "gridViewClass";
			this.gridViewClass.OptionsBehavior.Editable = false;
			this.gridViewClass.OptionsBehavior.ReadOnly = true;
			this.gridViewClass.OptionsCustomization.AllowFilter = false;
			this.gridViewClass.OptionsCustomization.AllowSort = false;
			this.gridViewClass.OptionsMenu.EnableColumnMenu = false;
			this.gridViewClass.OptionsSelection.EnableAppearanceFocusedCell = false;
			this.gridViewClass.OptionsView.ShowGroupPanel = false;
			this.gridViewClass.OptionsView.ShowIndicator = false;
			// 
			// gcClassDefinitionId
			// 
			this.gcClassDefinitionId.FieldName = "Id";
			this.gcClassDefinitionId.Name = "gcClassDefinitionId";
			// 
			// gcName
			// 
			resources.ApplyResources(this.gcName, "gcName");
			this.gcName.FieldName = "Name";
			this.gcName.Name = "gcName";
			// 
			// gcType
			// 
			resources.ApplyResources(this.gcType, "gcType");
			this.gcType.ColumnEdit = this.repositoryItemTextEdit;
			this.gcType.FieldName = "BuildIn";
			this.gcType.Name = "gcType";
			// 
			// repositoryItemTextEdit
			// 
			this.repositoryItemTextEdit.Name = "repositoryItemTextEdit";
			// 
			// gridControlClassSet
			// 
			resources.ApplyResources(this.gridControlClassSet, "gridControlClassSet");
			this.gridControlClassSet.MainView = this.gridViewClassSet;
			this.gridControlClassSet.Name = "gridControlClassSet";
			this.TableLayoutPanel2.SetRowSpan(this.gridControlClassSet, 6);
			this.gridControlClassSet.ShowOnlyPredefinedDetails = true;
			this.gridControlClassSet.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridViewClassSet});
			// 
			// gridViewClassSet
			// 
			this.gridViewClassSet.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.gcAssSetName,
            this.gcAssSetDimensionClass,
            this.gcAssSetType});
			this.gridViewClassSet.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
			this.gridViewClassSet.GridControl = this.gridControlClassSet;
			this.gridViewClassSet.Name = "gridViewClassSet";
			this.gridViewClassSet.OptionsBehavior.Editable = false;
			this.gridViewClassSet.OptionsBehavior.ReadOnly = true;
			this.gridViewClassSet.OptionsCustomization.AllowFilter = false;
			this.gridViewClassSet.OptionsCustomization.AllowSort = false;
			this.gridViewClassSet.OptionsMenu.EnableColumnMenu = false;
			this.gridViewClassSet.OptionsSelection.EnableAppearanceFocusedCell = false;
			this.gridViewClassSet.OptionsView.ShowGroupPanel = false;
			this.gridViewClassSet.OptionsView.ShowIndicator = false;
			// 
			// gcAssSetName
			// 
			resources.ApplyResources(this.gcAssSetName, "gcAssSetName");
			this.gcAssSetName.FieldName = "Name";
			this.gcAssSetName.Name = "gcAssSetName";
			// 
			// gcAssSetDimensionClass
			// 
			resources.ApplyResources(this.gcAssSetDimensionClass, "gcAssSetDimensionClass");
			this.gcAssSetDimensionClass.FieldName = "DimensionClass";
			this.gcAssSetDimensionClass.Name = "gcAssSetDimensionClass";
			// 
			// gcAssSetType
			// 
			resources.ApplyResources(this.gcAssSetType, "gcAssSetType");
			this.gcAssSetType.FieldName = "DefinitionType.DisplayName";
			this.gcAssSetType.Name = "gcAssSetType";
			// 
			// gridControlSet
			// 
			resources.ApplyResources(this.gridControlSet, "gridControlSet");
			this.gridControlSet.MainView = this.gridViewSet;
			this.gridControlSet.Name = "gridControlSet";
			this.gridControlSet.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.repositoryItemTextEdit1});
			this.TableLayoutPanel1.SetRowSpan(this.gridControlSet, 4);
			this.gridControlSet.ShowOnlyPredefinedDetails = true;
			this.gridControlSet.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridViewSet});
			// 
			// gridViewSet
			// 
			this.gridViewSet.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.gcSetName,
            this.gcSetDimensionClass,
            this.gcSetDefinitionType,
            this.gcSetType,
            this.gcSetId});
			this.gridViewSet.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
			this.gridViewSet.GridControl = this.gridControlSet;
			this.gridViewSet.Name = "gridViewSet";
			this.gridViewSet.OptionsBehavior.Editable = false;
			this.gridViewSet.OptionsBehavior.ReadOnly = true;
			this.gridViewSet.OptionsCustomization.AllowFilter = false;
			this.gridViewSet.OptionsCustomization.AllowSort = false;
			this.gridViewSet.OptionsMenu.EnableColumnMenu = false;
			this.gridViewSet.OptionsSelection.EnableAppearanceFocusedCell = false;
			this.gridViewSet.OptionsView.ShowGroupPanel = false;
			this.gridViewSet.OptionsView.ShowIndicator = false;
			// 
			// gcSetName
			// 
			resources.ApplyResources(this.gcSetName, "gcSetName");
			this.gcSetName.FieldName = "Name";
			this.gcSetName.Name = "gcSetName";
			// 
			// gcSetDimensionClass
			// 
			resources.ApplyResources(this.gcSetDimensionClass, "gcSetDimensionClass");
			this.gcSetDimensionClass.FieldName = "DimensionClass.DisplayName";
			this.gcSetDimensionClass.Name = "gcSetDimensionClass";
			// 
			// gcSetDefinitionType
			// 
			resources.ApplyResources(this.gcSetDefinitionType, "gcSetDefinitionType");
			this.gcSetDefinitionType.FieldName = "DefinitionType.DisplayName";
			this.gcSetDefinitionType.Name = "gcSetDefinitionType";
			// 
			// gcSetType
			// 
			resources.ApplyResources(this.gcSetType, "gcSetType");
			this.gcSetType.ColumnEdit = this.repositoryItemTextEdit1;
			this.gcSetType.FieldName = "BuildIn";
			this.gcSetType.Name = "gcSetType";
			// 
			// repositoryItemTextEdit1
			// 
			this.repositoryItemTextEdit1.Name = "repositoryItemTextEdit1";
			// 
			// gcSetId
			// 
			this.gcSetId.FieldName = "Id";
			this.gcSetId.Name = "gcSetId";
			// 
			// splitterControl
			// 
			resources.ApplyResources(this.splitterControl, "splitterControl");
			this.splitterControl.Horizontal = false;
			this.splitterControl.Name = "splitterControl";
			this.splitterControl.Panel1.Controls.Add(this.grpClasses);
			resources.ApplyResources(this.splitterControl.Panel1, "splitterControl.Panel1");
			this.splitterControl.Panel2.Controls.Add(this.grpSets);
			resources.ApplyResources(this.splitterControl.Panel2, "splitterControl.Panel2");
			this.splitterControl.SplitterPosition = 232;
			// 
			// uctOptionsCommonTolerances
			// 
			resources.ApplyResources(this, "$this");
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.splitterControl);
			this.Name = "uctOptionsCommonTolerances";
			this.TableLayoutPanel2.ResumeLayout(false);
			this.TableLayoutPanel2.PerformLayout();
			this.TableLayoutPanel1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.grpSets)).EndInit();
			this.grpSets.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.grpClasses)).EndInit();
			this.grpClasses.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.gridControlClass)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewClass)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.gridControlClassSet)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewClassSet)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.gridControlSet)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.gridViewSet)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.splitterControl)).EndInit();
			this.splitterControl.ResumeLayout(false);
			this.ResumeLayout(false);

		}

    #endregion

    internal DevExpress.XtraEditors.SimpleButton btnDeleteSet;
    internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel2;
    internal DevExpress.XtraEditors.LabelControl lblHeaderAssSets;
    internal DevExpress.XtraEditors.SimpleButton btnRemoveSet;
    internal DevExpress.XtraEditors.SimpleButton btnEditClass;
    internal DevExpress.XtraEditors.SimpleButton btnAddSet;
    internal DevExpress.XtraEditors.SimpleButton btnDeleteClass;
    internal DevExpress.XtraEditors.LabelControl lblHeaderClass;
    internal DevExpress.XtraEditors.SimpleButton btnNewClass;
    internal DevExpress.XtraEditors.SimpleButton btnNewSet;
    internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
    internal DevExpress.XtraEditors.SimpleButton btnEditSet;
    internal DevExpress.XtraEditors.GroupControl grpSets;
    internal DevExpress.XtraEditors.GroupControl grpClasses;
    private DevExpress.XtraGrid.GridControl gridControlClass;
    private DevExpress.XtraGrid.Views.Grid.GridView gridViewClass;
    private DevExpress.XtraGrid.Columns.GridColumn gcName;
    private DevExpress.XtraGrid.Columns.GridColumn gcType;
    private DevExpress.XtraGrid.GridControl gridControlClassSet;
    private DevExpress.XtraGrid.Views.Grid.GridView gridViewClassSet;
    private DevExpress.XtraGrid.Columns.GridColumn gcAssSetName;
    private DevExpress.XtraGrid.Columns.GridColumn gcAssSetDimensionClass;
    private DevExpress.XtraGrid.Columns.GridColumn gcAssSetType;
    private DevExpress.XtraGrid.GridControl gridControlSet;
    private DevExpress.XtraGrid.Views.Grid.GridView gridViewSet;
    private DevExpress.XtraGrid.Columns.GridColumn gcSetName;
    private DevExpress.XtraGrid.Columns.GridColumn gcSetDimensionClass;
    private DevExpress.XtraGrid.Columns.GridColumn gcSetDefinitionType;
    private DevExpress.XtraGrid.Columns.GridColumn gcSetType;
    private DevExpress.XtraEditors.Repository.RepositoryItemTextEdit repositoryItemTextEdit;
    private DevExpress.XtraEditors.Repository.RepositoryItemTextEdit repositoryItemTextEdit1;
    private DevExpress.XtraGrid.Columns.GridColumn gcSetId;
    private DevExpress.XtraGrid.Columns.GridColumn gcClassDefinitionId;
    private DevExpress.XtraEditors.SplitContainerControl splitterControl;
  }
}
