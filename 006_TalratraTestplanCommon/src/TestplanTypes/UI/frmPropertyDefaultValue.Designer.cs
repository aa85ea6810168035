namespace Talratra.Testplan.Common.TestplanTypes.UI
{
    partial class frmPropertyDefaultValue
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPropertyDefaultValue));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.lblProperty = new DevExpress.XtraEditors.LabelControl();
            this.lblValueString = new DevExpress.XtraEditors.LabelControl();
            this.lblValueInteger = new DevExpress.XtraEditors.LabelControl();
            this.lblValueFloat = new DevExpress.XtraEditors.LabelControl();
            this.lblValueList = new DevExpress.XtraEditors.LabelControl();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.lblValueBool = new DevExpress.XtraEditors.LabelControl();
            this.numFloatValue = new DevExpress.XtraEditors.SpinEdit();
            this.numIntValue = new DevExpress.XtraEditors.SpinEdit();
            this.txtStringValue = new DevExpress.XtraEditors.TextEdit();
            this.cmbDefinition = new DevExpress.XtraEditors.ComboBoxEdit();
            this.cmbListValue = new DevExpress.XtraEditors.ComboBoxEdit();
            this.chkValue = new DevExpress.XtraEditors.CheckEdit();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numFloatValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numIntValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtStringValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDefinition.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbListValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkValue.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.lblProperty, 1, 1);
            this.tlpMain.Controls.Add(this.lblValueString, 1, 2);
            this.tlpMain.Controls.Add(this.lblValueInteger, 1, 3);
            this.tlpMain.Controls.Add(this.lblValueFloat, 1, 4);
            this.tlpMain.Controls.Add(this.lblValueList, 1, 5);
            this.tlpMain.Controls.Add(this.btnCancel, 3, 9);
            this.tlpMain.Controls.Add(this.btnOK, 2, 9);
            this.tlpMain.Controls.Add(this.lblValueBool, 1, 6);
            this.tlpMain.Controls.Add(this.numFloatValue, 2, 4);
            this.tlpMain.Controls.Add(this.numIntValue, 2, 3);
            this.tlpMain.Controls.Add(this.txtStringValue, 2, 2);
            this.tlpMain.Controls.Add(this.cmbDefinition, 2, 1);
            this.tlpMain.Controls.Add(this.cmbListValue, 2, 5);
            this.tlpMain.Controls.Add(this.chkValue, 2, 6);
            this.tlpMain.Name = "tlpMain";
            // 
            // lblProperty
            // 
            resources.ApplyResources(this.lblProperty, "lblProperty");
            this.lblProperty.Name = "lblProperty";
            // 
            // lblValueString
            // 
            resources.ApplyResources(this.lblValueString, "lblValueString");
            this.lblValueString.Name = "lblValueString";
            // 
            // lblValueInteger
            // 
            resources.ApplyResources(this.lblValueInteger, "lblValueInteger");
            this.lblValueInteger.Name = "lblValueInteger";
            // 
            // lblValueFloat
            // 
            resources.ApplyResources(this.lblValueFloat, "lblValueFloat");
            this.lblValueFloat.Name = "lblValueFloat";
            // 
            // lblValueList
            // 
            resources.ApplyResources(this.lblValueList, "lblValueList");
            this.lblValueList.Name = "lblValueList";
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
            // lblValueBool
            // 
            resources.ApplyResources(this.lblValueBool, "lblValueBool");
            this.lblValueBool.Name = "lblValueBool";
            // 
            // numFloatValue
            // 
            this.tlpMain.SetColumnSpan(this.numFloatValue, 2);
            resources.ApplyResources(this.numFloatValue, "numFloatValue");
            this.numFloatValue.Name = "numFloatValue";
            this.numFloatValue.Properties.DisplayFormat.FormatString = "n3";
            this.numFloatValue.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.numFloatValue.Properties.EditFormat.FormatString = "n3";
            this.numFloatValue.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.numFloatValue.Properties.MaxValue = new decimal(new int[] {
            100000,
            0,
            0,
            0});
            this.numFloatValue.Properties.MinValue = new decimal(new int[] {
            100000,
            0,
            0,
            -2147483648});
            // 
            // numIntValue
            // 
            this.tlpMain.SetColumnSpan(this.numIntValue, 2);
            resources.ApplyResources(this.numIntValue, "numIntValue");
            this.numIntValue.Name = "numIntValue";
            this.numIntValue.Properties.IsFloatValue = false;
            this.numIntValue.Properties.Mask.EditMask = resources.GetString("numIntValue.Properties.Mask.EditMask");
            this.numIntValue.Properties.MaxValue = new decimal(new int[] {
            100000,
            0,
            0,
            0});
            this.numIntValue.Properties.MinValue = new decimal(new int[] {
            100000,
            0,
            0,
            -2147483648});
            // 
            // txtStringValue
            // 
            this.tlpMain.SetColumnSpan(this.txtStringValue, 2);
            resources.ApplyResources(this.txtStringValue, "txtStringValue");
            this.txtStringValue.Name = "txtStringValue";
            // 
            // cmbDefinition
            // 
            this.tlpMain.SetColumnSpan(this.cmbDefinition, 2);
            resources.ApplyResources(this.cmbDefinition, "cmbDefinition");
            this.cmbDefinition.Name = "cmbDefinition";
            this.cmbDefinition.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbDefinition.Properties.Buttons"))))});
            this.cmbDefinition.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // cmbListValue
            // 
            this.tlpMain.SetColumnSpan(this.cmbListValue, 2);
            resources.ApplyResources(this.cmbListValue, "cmbListValue");
            this.cmbListValue.Name = "cmbListValue";
            this.cmbListValue.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbListValue.Properties.Buttons"))))});
            this.cmbListValue.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // chkValue
            // 
            this.tlpMain.SetColumnSpan(this.chkValue, 2);
            resources.ApplyResources(this.chkValue, "chkValue");
            this.chkValue.Name = "chkValue";
            // 
            // frmPropertyDefaultValue
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.Name = "frmPropertyDefaultValue";
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numFloatValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numIntValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtStringValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDefinition.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbListValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkValue.Properties)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel tlpMain;
        private DevExpress.XtraEditors.LabelControl lblProperty;
        private DevExpress.XtraEditors.LabelControl lblValueString;
        private DevExpress.XtraEditors.LabelControl lblValueInteger;
        private DevExpress.XtraEditors.LabelControl lblValueFloat;
        private DevExpress.XtraEditors.LabelControl lblValueList;
        private DevExpress.XtraEditors.LabelControl lblValueBool;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraEditors.SimpleButton btnOK;
        private DevExpress.XtraEditors.TextEdit txtStringValue;
        private DevExpress.XtraEditors.SpinEdit numFloatValue;
        private DevExpress.XtraEditors.SpinEdit numIntValue;
        private DevExpress.XtraEditors.ComboBoxEdit cmbDefinition;
        private DevExpress.XtraEditors.ComboBoxEdit cmbListValue;
        private DevExpress.XtraEditors.CheckEdit chkValue;
    }
}
