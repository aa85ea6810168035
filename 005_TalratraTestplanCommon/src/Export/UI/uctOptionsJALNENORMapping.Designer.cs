namespace Talratra.Testplan.Common.Export.UI
{
    partial class uctOptionsJALNENORMapping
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctOptionsJALNENORMapping));
            this.splitterControl = new DevExpress.XtraEditors.SplitContainerControl();
            this.grpProjectParameter = new DevExpress.XtraEditors.GroupControl();
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.btnDeleteParameterMapping = new DevExpress.XtraEditors.SimpleButton();
            this.btnEditParameterMapping = new DevExpress.XtraEditors.SimpleButton();
            this.gridControlParameterMapping = new DevExpress.XtraGrid.GridControl();
            this.gridViewParameterMapping = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.gcValueParameter = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcKeyParameter = new DevExpress.XtraGrid.Columns.GridColumn();
            this.repositoryItemTextEdit = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
            this.grpMapping = new DevExpress.XtraEditors.GroupControl();
            this.tlpMappings = new System.Windows.Forms.TableLayoutPanel();
            this.lblTestStepTypes = new DevExpress.XtraEditors.LabelControl();
            this.cmbTestStepTypes = new DevExpress.XtraEditors.ComboBoxEdit();
            this.btnEditMapping = new DevExpress.XtraEditors.SimpleButton();
            this.btnDeleteMapping = new DevExpress.XtraEditors.SimpleButton();
            this.gridControlMapping = new DevExpress.XtraGrid.GridControl();
            this.gridViewMapping = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.gcValue = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcKey = new DevExpress.XtraGrid.Columns.GridColumn();
            this.repositoryItemTextEdit2 = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
            ((System.ComponentModel.ISupportInitialize)(this.splitterControl)).BeginInit();
            this.splitterControl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grpProjectParameter)).BeginInit();
            this.grpProjectParameter.SuspendLayout();
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridControlParameterMapping)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewParameterMapping)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpMapping)).BeginInit();
            this.grpMapping.SuspendLayout();
            this.tlpMappings.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestStepTypes.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControlMapping)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewMapping)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit2)).BeginInit();
            this.SuspendLayout();
            // 
            // splitterControl
            // 
            resources.ApplyResources(this.splitterControl, "splitterControl");
            this.splitterControl.Horizontal = false;
            this.splitterControl.Name = "splitterControl";
            this.splitterControl.Panel1.Controls.Add(this.grpProjectParameter);
            resources.ApplyResources(this.splitterControl.Panel1, "splitterControl.Panel1");
            this.splitterControl.Panel2.Controls.Add(this.grpMapping);
            resources.ApplyResources(this.splitterControl.Panel2, "splitterControl.Panel2");
            this.splitterControl.SplitterPosition = 212;
            // 
            // grpProjectParameter
            // 
            this.grpProjectParameter.Controls.Add(this.TableLayoutPanel1);
            resources.ApplyResources(this.grpProjectParameter, "grpProjectParameter");
            this.grpProjectParameter.Name = "grpProjectParameter";
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.Controls.Add(this.btnDeleteParameterMapping, 3, 2);
            this.TableLayoutPanel1.Controls.Add(this.btnEditParameterMapping, 3, 1);
            this.TableLayoutPanel1.Controls.Add(this.gridControlParameterMapping, 1, 1);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // btnDeleteParameterMapping
            // 
            resources.ApplyResources(this.btnDeleteParameterMapping, "btnDeleteParameterMapping");
            this.btnDeleteParameterMapping.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
            this.btnDeleteParameterMapping.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft;
            this.btnDeleteParameterMapping.Name = "btnDeleteParameterMapping";
            // 
            // btnEditParameterMapping
            // 
            resources.ApplyResources(this.btnEditParameterMapping, "btnEditParameterMapping");
            this.btnEditParameterMapping.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
            this.btnEditParameterMapping.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft;
            this.btnEditParameterMapping.Name = "btnEditParameterMapping";
            // 
            // gridControlParameterMapping
            // 
            resources.ApplyResources(this.gridControlParameterMapping, "gridControlParameterMapping");
            this.gridControlParameterMapping.MainView = this.gridViewParameterMapping;
            this.gridControlParameterMapping.Name = "gridControlParameterMapping";
            this.gridControlParameterMapping.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.repositoryItemTextEdit});
            this.TableLayoutPanel1.SetRowSpan(this.gridControlParameterMapping, 3);
            this.gridControlParameterMapping.ShowOnlyPredefinedDetails = true;
            this.gridControlParameterMapping.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridViewParameterMapping});
            // 
            // gridViewParameterMapping
            // 
            this.gridViewParameterMapping.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.gcValueParameter,
            this.gcKeyParameter});
            this.gridViewParameterMapping.GridControl = this.gridControlParameterMapping;
            this.gridViewParameterMapping.Name = "gridViewParameterMapping";
            this.gridViewParameterMapping.OptionsBehavior.Editable = false;
            this.gridViewParameterMapping.OptionsBehavior.ReadOnly = true;
            this.gridViewParameterMapping.OptionsCustomization.AllowFilter = false;
            this.gridViewParameterMapping.OptionsCustomization.AllowSort = false;
            this.gridViewParameterMapping.OptionsMenu.EnableColumnMenu = false;
            this.gridViewParameterMapping.OptionsView.ShowGroupPanel = false;
            this.gridViewParameterMapping.OptionsView.ShowIndicator = false;
            // 
            // gcValueParameter
            // 
            resources.ApplyResources(this.gcValueParameter, "gcValueParameter");
            this.gcValueParameter.FieldName = "Parameter.DisplayName";
            this.gcValueParameter.Name = "gcValueParameter";
            // 
            // gcKeyParameter
            // 
            resources.ApplyResources(this.gcKeyParameter, "gcKeyParameter");
            this.gcKeyParameter.FieldName = "JALNENORValuesString";
            this.gcKeyParameter.Name = "gcKeyParameter";
            // 
            // repositoryItemTextEdit
            // 
            resources.ApplyResources(this.repositoryItemTextEdit, "repositoryItemTextEdit");
            this.repositoryItemTextEdit.Name = "repositoryItemTextEdit";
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
            this.cmbTestStepTypes.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // btnEditMapping
            // 
            resources.ApplyResources(this.btnEditMapping, "btnEditMapping");
            this.btnEditMapping.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
            this.btnEditMapping.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft;
            this.btnEditMapping.Name = "btnEditMapping";
            // 
            // btnDeleteMapping
            // 
            resources.ApplyResources(this.btnDeleteMapping, "btnDeleteMapping");
            this.btnDeleteMapping.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
            this.btnDeleteMapping.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft;
            this.btnDeleteMapping.Name = "btnDeleteMapping";
            // 
            // gridControlMapping
            // 
            this.tlpMappings.SetColumnSpan(this.gridControlMapping, 3);
            resources.ApplyResources(this.gridControlMapping, "gridControlMapping");
            this.gridControlMapping.MainView = this.gridViewMapping;
            this.gridControlMapping.Name = "gridControlMapping";
            this.gridControlMapping.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.repositoryItemTextEdit2});
            this.tlpMappings.SetRowSpan(this.gridControlMapping, 3);
            this.gridControlMapping.ShowOnlyPredefinedDetails = true;
            this.gridControlMapping.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridViewMapping});
            // 
            // gridViewMapping
            // 
            this.gridViewMapping.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.gcValue,
            this.gcKey});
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
            // gcKey
            // 
            resources.ApplyResources(this.gcKey, "gcKey");
            this.gcKey.FieldName = "JALNENORValuesString";
            this.gcKey.Name = "gcKey";
            // 
            // repositoryItemTextEdit2
            // 
            resources.ApplyResources(this.repositoryItemTextEdit2, "repositoryItemTextEdit2");
            this.repositoryItemTextEdit2.Name = "repositoryItemTextEdit2";
            // 
            // uctOptionsJALNENORMapping
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.splitterControl);
            this.Name = "uctOptionsJALNENORMapping";
            ((System.ComponentModel.ISupportInitialize)(this.splitterControl)).EndInit();
            this.splitterControl.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grpProjectParameter)).EndInit();
            this.grpProjectParameter.ResumeLayout(false);
            this.TableLayoutPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridControlParameterMapping)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewParameterMapping)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpMapping)).EndInit();
            this.grpMapping.ResumeLayout(false);
            this.tlpMappings.ResumeLayout(false);
            this.tlpMappings.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestStepTypes.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControlMapping)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridViewMapping)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemTextEdit2)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal DevExpress.XtraEditors.SimpleButton btnDeleteParameterMapping;
        internal DevExpress.XtraEditors.SimpleButton btnEditParameterMapping;
        internal DevExpress.XtraEditors.GroupControl grpMapping;
        internal System.Windows.Forms.TableLayoutPanel tlpMappings;
        internal DevExpress.XtraEditors.SimpleButton btnDeleteMapping;
        internal DevExpress.XtraEditors.SimpleButton btnEditMapping;
        internal DevExpress.XtraEditors.LabelControl lblTestStepTypes;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbTestStepTypes;
        internal DevExpress.XtraEditors.GroupControl grpProjectParameter;
        private DevExpress.XtraGrid.GridControl gridControlParameterMapping;
        private DevExpress.XtraGrid.Views.Grid.GridView gridViewParameterMapping;
        private DevExpress.XtraGrid.Columns.GridColumn gcValueParameter;
        private DevExpress.XtraGrid.Columns.GridColumn gcKeyParameter;
        private DevExpress.XtraEditors.Repository.RepositoryItemTextEdit repositoryItemTextEdit;
        private DevExpress.XtraGrid.GridControl gridControlMapping;
        private DevExpress.XtraGrid.Views.Grid.GridView gridViewMapping;
        private DevExpress.XtraGrid.Columns.GridColumn gcValue;
        private DevExpress.XtraGrid.Columns.GridColumn gcKey;
        private DevExpress.XtraEditors.Repository.RepositoryItemTextEdit repositoryItemTextEdit2;
        private DevExpress.XtraEditors.SplitContainerControl splitterControl;
    }
}
