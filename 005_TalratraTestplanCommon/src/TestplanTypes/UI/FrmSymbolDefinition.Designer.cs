namespace Talratra.Testplan.Common.TestplanTypes.UI
{
  partial class frmSymbolDefinition
  {
    /// <summary>
    /// Erforderliche Designervariable.
    /// </summary>
    private System.ComponentModel.IContainer components = null;

    /// <summary>
    /// Verwendete Ressourcen bereinigen.
    /// </summary>
    /// <param name="disposing">True, wenn verwaltete Ressourcen gelöscht werden sollen; andernfalls False.</param>
    protected override void Dispose(bool disposing)
    {
      if (disposing && (components != null))
      {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    #region Vom Windows Form-Designer generierter Code

    /// <summary>
    /// Erforderliche Methode für die Designerunterstützung.
    /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
    /// </summary>
    private void InitializeComponent()
    {
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmSymbolDefinition));
      this.grpSymbolData = new DevExpress.XtraEditors.GroupControl();
      this.tlpData = new System.Windows.Forms.TableLayoutPanel();
      this.lblDisplayName = new DevExpress.XtraEditors.LabelControl();
      this.lblShape = new DevExpress.XtraEditors.LabelControl();
      this.lblColor = new DevExpress.XtraEditors.LabelControl();
      this.lblFontSize = new DevExpress.XtraEditors.LabelControl();
      this.lblOffsetX = new DevExpress.XtraEditors.LabelControl();
      this.lblOffsetY = new DevExpress.XtraEditors.LabelControl();
      this.lblCreateArrow = new DevExpress.XtraEditors.LabelControl();
      this.lblFillArrow = new DevExpress.XtraEditors.LabelControl();
      this.lblLineDistance = new DevExpress.XtraEditors.LabelControl();
      this.txtDisplayName = new DevExpress.XtraEditors.TextEdit();
      this.cmbShapes = new DevExpress.XtraEditors.ComboBoxEdit();
      this.panColor = new System.Windows.Forms.Panel();
      this.numFontSize = new DevExpress.XtraEditors.SpinEdit();
      this.numOffsetX = new DevExpress.XtraEditors.SpinEdit();
      this.numOffsetY = new DevExpress.XtraEditors.SpinEdit();
      this.chkCreateArrow = new DevExpress.XtraEditors.CheckEdit();
      this.chkFillArrow = new DevExpress.XtraEditors.CheckEdit();
      this.numArrowLineDistance = new DevExpress.XtraEditors.SpinEdit();
      this.btnSelectColor = new DevExpress.XtraEditors.SimpleButton();
      this.lblRadius = new DevExpress.XtraEditors.LabelControl();
      this.numRadius = new DevExpress.XtraEditors.SpinEdit();
      this.grpProperties = new DevExpress.XtraEditors.GroupControl();
      this.tlpProperties = new System.Windows.Forms.TableLayoutPanel();
      this.gridProperties = new DevExpress.XtraGrid.GridControl();
      this.viewProperties = new DevExpress.XtraGrid.Views.Grid.GridView();
      this.colProperty = new DevExpress.XtraGrid.Columns.GridColumn();
      this.colValue = new DevExpress.XtraGrid.Columns.GridColumn();
      this.btnAddProperty = new DevExpress.XtraEditors.SimpleButton();
      this.btnEditProperty = new DevExpress.XtraEditors.SimpleButton();
      this.btnDeleteProperty = new DevExpress.XtraEditors.SimpleButton();
      this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
      this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
      this.btnOK = new DevExpress.XtraEditors.SimpleButton();
      ((System.ComponentModel.ISupportInitialize)(this.grpSymbolData)).BeginInit();
      this.grpSymbolData.SuspendLayout();
      this.tlpData.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.txtDisplayName.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbShapes.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.numFontSize.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.numOffsetX.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.numOffsetY.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkCreateArrow.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkFillArrow.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.numArrowLineDistance.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.numRadius.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.grpProperties)).BeginInit();
      this.grpProperties.SuspendLayout();
      this.tlpProperties.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.gridProperties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.viewProperties)).BeginInit();
      this.tlpMain.SuspendLayout();
      this.SuspendLayout();
      // 
      // grpSymbolData
      // 
      this.tlpMain.SetColumnSpan(this.grpSymbolData, 2);
      this.grpSymbolData.Controls.Add(this.tlpData);
      resources.ApplyResources(this.grpSymbolData, "grpSymbolData");
      this.grpSymbolData.Name = "grpSymbolData";
      // 
      // tlpData
      // 
      resources.ApplyResources(this.tlpData, "tlpData");
      this.tlpData.Controls.Add(this.lblDisplayName, 0, 0);
      this.tlpData.Controls.Add(this.lblShape, 0, 1);
      this.tlpData.Controls.Add(this.lblColor, 0, 2);
      this.tlpData.Controls.Add(this.lblFontSize, 0, 4);
      this.tlpData.Controls.Add(this.lblOffsetX, 0, 5);
      this.tlpData.Controls.Add(this.lblOffsetY, 0, 6);
      this.tlpData.Controls.Add(this.lblCreateArrow, 0, 7);
      this.tlpData.Controls.Add(this.lblFillArrow, 0, 8);
      this.tlpData.Controls.Add(this.lblLineDistance, 0, 9);
      this.tlpData.Controls.Add(this.txtDisplayName, 1, 0);
      this.tlpData.Controls.Add(this.cmbShapes, 1, 1);
      this.tlpData.Controls.Add(this.panColor, 1, 2);
      this.tlpData.Controls.Add(this.numFontSize, 1, 4);
      this.tlpData.Controls.Add(this.numOffsetX, 1, 5);
      this.tlpData.Controls.Add(this.numOffsetY, 1, 6);
      this.tlpData.Controls.Add(this.chkCreateArrow, 1, 7);
      this.tlpData.Controls.Add(this.chkFillArrow, 1, 8);
      this.tlpData.Controls.Add(this.numArrowLineDistance, 1, 9);
      this.tlpData.Controls.Add(this.btnSelectColor, 2, 2);
      this.tlpData.Controls.Add(this.lblRadius, 0, 3);
      this.tlpData.Controls.Add(this.numRadius, 1, 3);
      this.tlpData.Name = "tlpData";
      // 
      // lblDisplayName
      // 
      resources.ApplyResources(this.lblDisplayName, "lblDisplayName");
      this.lblDisplayName.Name = "lblDisplayName";
      // 
      // lblShape
      // 
      resources.ApplyResources(this.lblShape, "lblShape");
      this.lblShape.Name = "lblShape";
      // 
      // lblColor
      // 
      resources.ApplyResources(this.lblColor, "lblColor");
      this.lblColor.Name = "lblColor";
      // 
      // lblFontSize
      // 
      resources.ApplyResources(this.lblFontSize, "lblFontSize");
      this.lblFontSize.Name = "lblFontSize";
      // 
      // lblOffsetX
      // 
      resources.ApplyResources(this.lblOffsetX, "lblOffsetX");
      this.lblOffsetX.Name = "lblOffsetX";
      // 
      // lblOffsetY
      // 
      resources.ApplyResources(this.lblOffsetY, "lblOffsetY");
      this.lblOffsetY.Name = "lblOffsetY";
      // 
      // lblCreateArrow
      // 
      resources.ApplyResources(this.lblCreateArrow, "lblCreateArrow");
      this.lblCreateArrow.Name = "lblCreateArrow";
      // 
      // lblFillArrow
      // 
      resources.ApplyResources(this.lblFillArrow, "lblFillArrow");
      this.lblFillArrow.Name = "lblFillArrow";
      // 
      // lblLineDistance
      // 
      resources.ApplyResources(this.lblLineDistance, "lblLineDistance");
      this.lblLineDistance.Name = "lblLineDistance";
      // 
      // txtDisplayName
      // 
      resources.ApplyResources(this.txtDisplayName, "txtDisplayName");
      this.txtDisplayName.Name = "txtDisplayName";
      // 
      // cmbShapes
      // 
      resources.ApplyResources(this.cmbShapes, "cmbShapes");
      this.cmbShapes.Name = "cmbShapes";
      this.cmbShapes.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbShapes.Properties.Buttons"))))});
      this.cmbShapes.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
      // 
      // panColor
      // 
      this.panColor.BackColor = System.Drawing.Color.DodgerBlue;
      resources.ApplyResources(this.panColor, "panColor");
      this.panColor.Name = "panColor";
      // 
      // numFontSize
      // 
      resources.ApplyResources(this.numFontSize, "numFontSize");
      this.numFontSize.Name = "numFontSize";
      this.numFontSize.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
      this.numFontSize.Properties.DisplayFormat.FormatString = "n2";
      this.numFontSize.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
      this.numFontSize.Properties.EditFormat.FormatString = "n2";
      this.numFontSize.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
      this.numFontSize.Properties.Increment = new decimal(new int[] {
            1,
            0,
            0,
            65536});
      this.numFontSize.Properties.MaxValue = new decimal(new int[] {
            100,
            0,
            0,
            0});
      // 
      // numOffsetX
      // 
      resources.ApplyResources(this.numOffsetX, "numOffsetX");
      this.numOffsetX.Name = "numOffsetX";
      this.numOffsetX.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
      this.numOffsetX.Properties.Increment = new decimal(new int[] {
            1,
            0,
            0,
            65536});
      this.numOffsetX.Properties.MaxValue = new decimal(new int[] {
            100,
            0,
            0,
            0});
      // 
      // numOffsetY
      // 
      resources.ApplyResources(this.numOffsetY, "numOffsetY");
      this.numOffsetY.Name = "numOffsetY";
      this.numOffsetY.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
      this.numOffsetY.Properties.DisplayFormat.FormatString = "n2";
      this.numOffsetY.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
      this.numOffsetY.Properties.EditFormat.FormatString = "n2";
      this.numOffsetY.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
      this.numOffsetY.Properties.Increment = new decimal(new int[] {
            1,
            0,
            0,
            65536});
      this.numOffsetY.Properties.MaxValue = new decimal(new int[] {
            100,
            0,
            0,
            0});
      // 
      // chkCreateArrow
      // 
      resources.ApplyResources(this.chkCreateArrow, "chkCreateArrow");
      this.chkCreateArrow.Name = "chkCreateArrow";
      this.chkCreateArrow.Properties.Caption = resources.GetString("chkCreateArrow.Properties.Caption");
      // 
      // chkFillArrow
      // 
      resources.ApplyResources(this.chkFillArrow, "chkFillArrow");
      this.chkFillArrow.Name = "chkFillArrow";
      this.chkFillArrow.Properties.Caption = resources.GetString("chkFillArrow.Properties.Caption");
      // 
      // numArrowLineDistance
      // 
      resources.ApplyResources(this.numArrowLineDistance, "numArrowLineDistance");
      this.numArrowLineDistance.Name = "numArrowLineDistance";
      this.numArrowLineDistance.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
      this.numArrowLineDistance.Properties.Increment = new decimal(new int[] {
            1,
            0,
            0,
            65536});
      this.numArrowLineDistance.Properties.MaxValue = new decimal(new int[] {
            100,
            0,
            0,
            0});
      // 
      // btnSelectColor
      // 
      resources.ApplyResources(this.btnSelectColor, "btnSelectColor");
      this.btnSelectColor.Name = "btnSelectColor";
      // 
      // lblRadius
      // 
      resources.ApplyResources(this.lblRadius, "lblRadius");
      this.lblRadius.Name = "lblRadius";
      // 
      // numRadius
      // 
      resources.ApplyResources(this.numRadius, "numRadius");
      this.numRadius.Name = "numRadius";
      this.numRadius.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
      this.numRadius.Properties.DisplayFormat.FormatString = "n2";
      this.numRadius.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
      this.numRadius.Properties.EditFormat.FormatString = "n2";
      this.numRadius.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
      this.numRadius.Properties.Increment = new decimal(new int[] {
            1,
            0,
            0,
            65536});
      this.numRadius.Properties.MaxValue = new decimal(new int[] {
            100,
            0,
            0,
            0});
      // 
      // grpProperties
      // 
      this.tlpMain.SetColumnSpan(this.grpProperties, 2);
      this.grpProperties.Controls.Add(this.tlpProperties);
      resources.ApplyResources(this.grpProperties, "grpProperties");
      this.grpProperties.Name = "grpProperties";
      // 
      // tlpProperties
      // 
      resources.ApplyResources(this.tlpProperties, "tlpProperties");
      this.tlpProperties.Controls.Add(this.gridProperties, 0, 0);
      this.tlpProperties.Controls.Add(this.btnAddProperty, 1, 0);
      this.tlpProperties.Controls.Add(this.btnEditProperty, 1, 1);
      this.tlpProperties.Controls.Add(this.btnDeleteProperty, 1, 2);
      this.tlpProperties.Name = "tlpProperties";
      // 
      // gridProperties
      // 
      resources.ApplyResources(this.gridProperties, "gridProperties");
      this.gridProperties.MainView = this.viewProperties;
      this.gridProperties.Name = "gridProperties";
      this.tlpProperties.SetRowSpan(this.gridProperties, 4);
      this.gridProperties.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.viewProperties});
      // 
      // viewProperties
      // 
      this.viewProperties.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colProperty,
            this.colValue});
      this.viewProperties.GridControl = this.gridProperties;
      this.viewProperties.Name = "viewProperties";
      this.viewProperties.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.True;
      this.viewProperties.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.True;
      this.viewProperties.OptionsBehavior.Editable = false;
      this.viewProperties.OptionsCustomization.AllowColumnMoving = false;
      this.viewProperties.OptionsCustomization.AllowColumnResizing = false;
      this.viewProperties.OptionsCustomization.AllowFilter = false;
      this.viewProperties.OptionsCustomization.AllowGroup = false;
      this.viewProperties.OptionsCustomization.AllowSort = false;
      this.viewProperties.OptionsMenu.EnableColumnMenu = false;
      this.viewProperties.OptionsView.ShowGroupPanel = false;
      // 
      // colProperty
      // 
      resources.ApplyResources(this.colProperty, "colProperty");
      this.colProperty.FieldName = "PropertyDefinition.DisplayName";
      this.colProperty.Name = "colProperty";
      // 
      // colValue
      // 
      resources.ApplyResources(this.colValue, "colValue");
      this.colValue.Name = "colValue";
      // 
      // btnAddProperty
      // 
      resources.ApplyResources(this.btnAddProperty, "btnAddProperty");
      this.btnAddProperty.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
      this.btnAddProperty.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
      this.btnAddProperty.Name = "btnAddProperty";
      // 
      // btnEditProperty
      // 
      resources.ApplyResources(this.btnEditProperty, "btnEditProperty");
      this.btnEditProperty.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
      this.btnEditProperty.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
      this.btnEditProperty.Name = "btnEditProperty";
      // 
      // btnDeleteProperty
      // 
      resources.ApplyResources(this.btnDeleteProperty, "btnDeleteProperty");
      this.btnDeleteProperty.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
      this.btnDeleteProperty.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
      this.btnDeleteProperty.Name = "btnDeleteProperty";
      // 
      // tlpMain
      // 
      resources.ApplyResources(this.tlpMain, "tlpMain");
      this.tlpMain.Controls.Add(this.grpSymbolData, 1, 1);
      this.tlpMain.Controls.Add(this.grpProperties, 1, 3);
      this.tlpMain.Controls.Add(this.btnCancel, 2, 5);
      this.tlpMain.Controls.Add(this.btnOK, 1, 5);
      this.tlpMain.Name = "tlpMain";
      // 
      // btnCancel
      // 
      resources.ApplyResources(this.btnCancel, "btnCancel");
      this.btnCancel.Name = "btnCancel";
      // 
      // btnOK
      // 
      resources.ApplyResources(this.btnOK, "btnOK");
      this.btnOK.Name = "btnOK";
      // 
      // frmSymbolDefinition
      // 
      resources.ApplyResources(this, "$this");
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.Controls.Add(this.tlpMain);
      this.Name = "frmSymbolDefinition";
      ((System.ComponentModel.ISupportInitialize)(this.grpSymbolData)).EndInit();
      this.grpSymbolData.ResumeLayout(false);
      this.tlpData.ResumeLayout(false);
      this.tlpData.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.txtDisplayName.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbShapes.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.numFontSize.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.numOffsetX.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.numOffsetY.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkCreateArrow.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkFillArrow.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.numArrowLineDistance.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.numRadius.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.grpProperties)).EndInit();
      this.grpProperties.ResumeLayout(false);
      this.tlpProperties.ResumeLayout(false);
      ((System.ComponentModel.ISupportInitialize)(this.gridProperties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.viewProperties)).EndInit();
      this.tlpMain.ResumeLayout(false);
      this.ResumeLayout(false);

    }

    #endregion

    private DevExpress.XtraEditors.GroupControl grpSymbolData;
    private System.Windows.Forms.TableLayoutPanel tlpMain;
    private DevExpress.XtraEditors.GroupControl grpProperties;
    private System.Windows.Forms.TableLayoutPanel tlpData;
    private DevExpress.XtraEditors.LabelControl lblDisplayName;
    private DevExpress.XtraEditors.LabelControl lblShape;
    private DevExpress.XtraEditors.LabelControl lblColor;
    private DevExpress.XtraEditors.LabelControl lblFontSize;
    private DevExpress.XtraEditors.LabelControl lblOffsetX;
    private DevExpress.XtraEditors.LabelControl lblOffsetY;
    private DevExpress.XtraEditors.LabelControl lblCreateArrow;
    private DevExpress.XtraEditors.LabelControl lblFillArrow;
    private DevExpress.XtraEditors.LabelControl lblLineDistance;
    private DevExpress.XtraEditors.TextEdit txtDisplayName;
    private DevExpress.XtraEditors.ComboBoxEdit cmbShapes;
    private DevExpress.XtraEditors.SpinEdit numFontSize;
    private DevExpress.XtraEditors.SpinEdit numOffsetX;
    private DevExpress.XtraEditors.SpinEdit numOffsetY;
    private DevExpress.XtraEditors.CheckEdit chkCreateArrow;
    private DevExpress.XtraEditors.CheckEdit chkFillArrow;
    private DevExpress.XtraEditors.SpinEdit numArrowLineDistance;
    private System.Windows.Forms.TableLayoutPanel tlpProperties;
    private DevExpress.XtraGrid.GridControl gridProperties;
    private DevExpress.XtraGrid.Views.Grid.GridView viewProperties;
    private DevExpress.XtraEditors.SimpleButton btnAddProperty;
    private DevExpress.XtraEditors.SimpleButton btnEditProperty;
    private DevExpress.XtraEditors.SimpleButton btnDeleteProperty;
    private DevExpress.XtraEditors.SimpleButton btnCancel;
    private DevExpress.XtraEditors.SimpleButton btnOK;
    private DevExpress.XtraEditors.SimpleButton btnSelectColor;
    private System.Windows.Forms.Panel panColor;
    private DevExpress.XtraEditors.LabelControl lblRadius;
    private DevExpress.XtraEditors.SpinEdit numRadius;
    private DevExpress.XtraGrid.Columns.GridColumn colProperty;
    private DevExpress.XtraGrid.Columns.GridColumn colValue;
  }
}
