namespace Talratra.Testplan.Common.TestStep.UI
{
	partial class uctTestStep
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
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctTestStep));
			this.panMain = new System.Windows.Forms.Panel();
			this.panControls = new System.Windows.Forms.Panel();
			this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
			this.lblNumber = new DevExpress.XtraEditors.LabelControl();
			this.Label2 = new DevExpress.XtraEditors.LabelControl();
			this.Label3 = new DevExpress.XtraEditors.LabelControl();
			this.lblMultiValue = new DevExpress.XtraEditors.LabelControl();
			this.txtNumber = new DevExpress.XtraEditors.TextEdit();
			this.txtName = new DevExpress.XtraEditors.TextEdit();
			this.txtType = new DevExpress.XtraEditors.TextEdit();
			this.lblStampPosition = new DevExpress.XtraEditors.LabelControl();
			this.txtStampPosition = new DevExpress.XtraEditors.TextEdit();
			this.lblStampAngle = new DevExpress.XtraEditors.LabelControl();
			this.lblText = new DevExpress.XtraEditors.LabelControl();
			this.txtText = new DevExpress.XtraEditors.TextEdit();
			this.numAngle = new DevExpress.XtraEditors.SpinEdit();
			this.uctMultiValue = new uctCheckNumeric();
			this.lblStyle = new DevExpress.XtraEditors.LabelControl();
			this.cmbStyles = new DevExpress.XtraEditors.ComboBoxEdit();
			this.btnDelete = new DevExpress.XtraEditors.SimpleButton();
			this.btnSave = new DevExpress.XtraEditors.SimpleButton();
			this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
			this.tlpButtons = new System.Windows.Forms.TableLayoutPanel();
			this.btnRelations = new DevExpress.XtraEditors.SimpleButton();
			this.tabPane1 = new DevExpress.XtraBars.Navigation.TabPane();
			this.pgData = new DevExpress.XtraBars.Navigation.TabNavigationPage();
			this.pgProperties = new DevExpress.XtraBars.Navigation.TabNavigationPage();
			this.uctProperties = new uctProperties();
			this.panMain.SuspendLayout();
			this.tlpMain.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.txtNumber.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtName.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtType.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtStampPosition.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtText.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numAngle.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmbStyles.Properties)).BeginInit();
			this.tlpButtons.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.tabPane1)).BeginInit();
			this.tabPane1.SuspendLayout();
			this.pgData.SuspendLayout();
			this.pgProperties.SuspendLayout();
			this.SuspendLayout();
			// 
			// panMain
			// 
			resources.ApplyResources(this.panMain, "panMain");
			this.panMain.Controls.Add(this.panControls);
			this.panMain.Controls.Add(this.tlpMain);
			this.panMain.Name = "panMain";
			// 
			// panControls
			// 
			resources.ApplyResources(this.panControls, "panControls");
			this.panControls.Name = "panControls";
			// 
			// tlpMain
			// 
			resources.ApplyResources(this.tlpMain, "tlpMain");
			this.tlpMain.Controls.Add(this.lblNumber, 0, 0);
			this.tlpMain.Controls.Add(this.Label2, 0, 2);
			this.tlpMain.Controls.Add(this.Label3, 0, 4);
			this.tlpMain.Controls.Add(this.lblMultiValue, 0, 8);
			this.tlpMain.Controls.Add(this.txtNumber, 0, 1);
			this.tlpMain.Controls.Add(this.txtName, 0, 5);
			this.tlpMain.Controls.Add(this.txtType, 0, 3);
			this.tlpMain.Controls.Add(this.lblStampPosition, 0, 10);
			this.tlpMain.Controls.Add(this.txtStampPosition, 0, 11);
			this.tlpMain.Controls.Add(this.lblStampAngle, 1, 10);
			this.tlpMain.Controls.Add(this.lblText, 0, 6);
			this.tlpMain.Controls.Add(this.txtText, 0, 7);
			this.tlpMain.Controls.Add(this.numAngle, 1, 11);
			this.tlpMain.Controls.Add(this.uctMultiValue, 0, 9);
			this.tlpMain.Controls.Add(this.lblStyle, 1, 8);
			this.tlpMain.Controls.Add(this.cmbStyles, 1, 9);
			this.tlpMain.Name = "tlpMain";
			// 
			// lblNumber
			// 
			this.lblNumber.Appearance.Options.UseTextOptions = true;
			this.lblNumber.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
			this.tlpMain.SetColumnSpan(this.lblNumber, 2);
			resources.ApplyResources(this.lblNumber, "lblNumber");
			this.lblNumber.Name = "lblNumber";
			// 
			// Label2
			// 
			this.Label2.Appearance.Options.UseTextOptions = true;
			this.Label2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
			this.tlpMain.SetColumnSpan(this.Label2, 2);
			resources.ApplyResources(this.Label2, "Label2");
			this.Label2.Name = "Label2";
			// 
			// Label3
			// 
			this.Label3.Appearance.Options.UseTextOptions = true;
			this.Label3.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
			this.tlpMain.SetColumnSpan(this.Label3, 2);
			resources.ApplyResources(this.Label3, "Label3");
			this.Label3.Name = "Label3";
			// 
			// lblMultiValue
			// 
			this.lblMultiValue.Appearance.Options.UseTextOptions = true;
			this.lblMultiValue.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
			resources.ApplyResources(this.lblMultiValue, "lblMultiValue");
			this.lblMultiValue.Name = "lblMultiValue";
			// 
			// txtNumber
			// 
			this.tlpMain.SetColumnSpan(this.txtNumber, 2);
			resources.ApplyResources(this.txtNumber, "txtNumber");
			this.txtNumber.Name = "txtNumber";
			// 
			// txtName
			// 
			this.tlpMain.SetColumnSpan(this.txtName, 2);
			resources.ApplyResources(this.txtName, "txtName");
			this.txtName.Name = "txtName";
			// 
			// txtType
			// 
			this.tlpMain.SetColumnSpan(this.txtType, 2);
			resources.ApplyResources(this.txtType, "txtType");
			this.txtType.Name = "txtType";
			this.txtType.Properties.ReadOnly = true;
			// 
			// lblStampPosition
			// 
			this.lblStampPosition.Appearance.Options.UseTextOptions = true;
			this.lblStampPosition.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
			resources.ApplyResources(this.lblStampPosition, "lblStampPosition");
			this.lblStampPosition.Name = "lblStampPosition";
			// 
			// txtStampPosition
			// 
			resources.ApplyResources(this.txtStampPosition, "txtStampPosition");
			this.txtStampPosition.Name = "txtStampPosition";
			this.txtStampPosition.Properties.ReadOnly = true;
			// 
			// lblStampAngle
			// 
			this.lblStampAngle.Appearance.Options.UseTextOptions = true;
			this.lblStampAngle.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
			resources.ApplyResources(this.lblStampAngle, "lblStampAngle");
			this.lblStampAngle.Name = "lblStampAngle";
			// 
			// lblText
			// 
			this.lblText.Appearance.Options.UseTextOptions = true;
			this.lblText.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
			this.tlpMain.SetColumnSpan(this.lblText, 2);
			resources.ApplyResources(this.lblText, "lblText");
			this.lblText.Name = "lblText";
			// 
			// txtText
			// 
			this.tlpMain.SetColumnSpan(this.txtText, 2);
			resources.ApplyResources(this.txtText, "txtText");
			this.txtText.Name = "txtText";
			// 
			// numAngle
			// 
			resources.ApplyResources(this.numAngle, "numAngle");
			this.numAngle.Name = "numAngle";
			this.numAngle.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
			new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("numAngle.Properties.Buttons"))))});
			this.numAngle.Properties.Increment = new decimal(new int[] {
			5,
			0,
			0,
			0});
			this.numAngle.Properties.IsFloatValue = false;
			this.numAngle.Properties.Mask.EditMask = resources.GetString("numAngle.Properties.Mask.EditMask");
			this.numAngle.Properties.MaxValue = new decimal(new int[] {
			359,
			0,
			0,
			0});
			// 
			// uctMultiValue
			// 
			this.uctMultiValue.Checked = false;
			resources.ApplyResources(this.uctMultiValue, "uctMultiValue");
			this.uctMultiValue.Maximum = new decimal(new int[] {
			1000,
			0,
			0,
			0});
			this.uctMultiValue.Minimum = new decimal(new int[] {
			1,
			0,
			0,
			0});
			this.uctMultiValue.Name = "uctMultiValue";
			this.uctMultiValue.Value = 1;
			// 
			// lblStyle
			// 
			resources.ApplyResources(this.lblStyle, "lblStyle");
			this.lblStyle.Name = "lblStyle";
			// 
			// cmbStyles
			// 
			resources.ApplyResources(this.cmbStyles, "cmbStyles");
			this.cmbStyles.Name = "cmbStyles";
			this.cmbStyles.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
			new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbStyles.Properties.Buttons"))))});
			this.cmbStyles.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
			// 
			// btnDelete
			// 
			resources.ApplyResources(this.btnDelete, "btnDelete");
			this.btnDelete.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.bin_16;
			this.btnDelete.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnDelete.Name = "btnDelete";
			// 
			// btnSave
			// 
			resources.ApplyResources(this.btnSave, "btnSave");
			this.btnSave.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.tick;
			this.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnSave.Name = "btnSave";
			// 
			// btnCancel
			// 
			resources.ApplyResources(this.btnCancel, "btnCancel");
			this.btnCancel.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.cross;
			this.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnCancel.Name = "btnCancel";
			// 
			// tlpButtons
			// 
			resources.ApplyResources(this.tlpButtons, "tlpButtons");
			this.tlpButtons.Controls.Add(this.btnDelete, 0, 0);
			this.tlpButtons.Controls.Add(this.btnSave, 4, 0);
			this.tlpButtons.Controls.Add(this.btnCancel, 5, 0);
			this.tlpButtons.Controls.Add(this.btnRelations, 2, 0);
			this.tlpButtons.Name = "tlpButtons";
			// 
			// btnRelations
			// 
			resources.ApplyResources(this.btnRelations, "btnRelations");
			this.btnRelations.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.chain;
			this.btnRelations.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
			this.btnRelations.Name = "btnRelations";
			// 
			// tabPane1
			// 
			this.tabPane1.Appearance.Font = ((System.Drawing.Font)(resources.GetObject("tabPane1.Appearance.Font")));
			this.tabPane1.Appearance.Options.UseFont = true;
			this.tabPane1.AppearanceButton.Normal.Font = ((System.Drawing.Font)(resources.GetObject("tabPane1.AppearanceButton.Normal.Font")));
			this.tabPane1.AppearanceButton.Normal.Options.UseFont = true;
			this.tabPane1.AppearanceButton.Pressed.Font = ((System.Drawing.Font)(resources.GetObject("tabPane1.AppearanceButton.Pressed.Font")));
			this.tabPane1.AppearanceButton.Pressed.Options.UseFont = true;
			this.tabPane1.Controls.Add(this.pgData);
			this.tabPane1.Controls.Add(this.pgProperties);
			resources.ApplyResources(this.tabPane1, "tabPane1");
			this.tabPane1.Name = "tabPane1";
			this.tabPane1.Pages.AddRange(new DevExpress.XtraBars.Navigation.NavigationPageBase[] {
			this.pgData,
			this.pgProperties});
			this.tabPane1.RegularSize = new System.Drawing.Size(238, 444);
			this.tabPane1.SelectedPage = this.pgData;
			// 
			// pgData
			// 
			resources.ApplyResources(this.pgData, "pgData");
			this.pgData.Controls.Add(this.panMain);
			this.pgData.Name = "pgData";
			// 
			// pgProperties
			// 
			resources.ApplyResources(this.pgProperties, "pgProperties");
			this.pgProperties.Controls.Add(this.uctProperties);
			this.pgProperties.Name = "pgProperties";
			// 
			// uctProperties
			// 
			resources.ApplyResources(this.uctProperties, "uctProperties");
			this.uctProperties.Name = "uctProperties";
			// 
			// uctTestStep
			// 
			resources.ApplyResources(this, "$this");
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.tabPane1);
			this.Controls.Add(this.tlpButtons);
			this.Name = "uctTestStep";
			this.panMain.ResumeLayout(false);
			this.panMain.PerformLayout();
			this.tlpMain.ResumeLayout(false);
			this.tlpMain.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.txtNumber.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtName.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtType.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtStampPosition.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtText.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numAngle.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmbStyles.Properties)).EndInit();
			this.tlpButtons.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.tabPane1)).EndInit();
			this.tabPane1.ResumeLayout(false);
			this.pgData.ResumeLayout(false);
			this.pgProperties.ResumeLayout(false);
			this.ResumeLayout(false);
		}

		internal System.Windows.Forms.Panel panMain;
		internal System.Windows.Forms.Panel panControls;
		internal System.Windows.Forms.TableLayoutPanel tlpMain;
		internal DevExpress.XtraEditors.LabelControl lblNumber;
		internal DevExpress.XtraEditors.LabelControl Label2;
		internal DevExpress.XtraEditors.LabelControl Label3;
		internal DevExpress.XtraEditors.LabelControl lblMultiValue;
		internal DevExpress.XtraEditors.TextEdit txtNumber;
		internal DevExpress.XtraEditors.TextEdit txtName;
		internal DevExpress.XtraEditors.TextEdit txtType;
		internal DevExpress.XtraEditors.LabelControl lblStampPosition;
		internal DevExpress.XtraEditors.TextEdit txtStampPosition;
		internal DevExpress.XtraEditors.LabelControl lblStampAngle;
		internal DevExpress.XtraEditors.LabelControl lblText;
		internal DevExpress.XtraEditors.TextEdit txtText;
		internal DevExpress.XtraEditors.SimpleButton btnDelete;
		internal DevExpress.XtraEditors.SimpleButton btnSave;
		internal DevExpress.XtraEditors.SimpleButton btnCancel;
		internal System.Windows.Forms.TableLayoutPanel tlpButtons;
		internal DevExpress.XtraEditors.SimpleButton btnRelations;
		private DevExpress.XtraEditors.SpinEdit numAngle;
		private uctCheckNumeric uctMultiValue;
		private DevExpress.XtraEditors.LabelControl lblStyle;
		private DevExpress.XtraEditors.ComboBoxEdit cmbStyles;
		private DevExpress.XtraBars.Navigation.TabPane tabPane1;
		private DevExpress.XtraBars.Navigation.TabNavigationPage pgData;
		private DevExpress.XtraBars.Navigation.TabNavigationPage pgProperties;
		private uctProperties uctProperties;
	}
}
