namespace Talratra.Testplan.Common.Licensing.UI
{
    partial class uctOptionsLicense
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctOptionsLicense));
            this.grpLicensing = new DevExpress.XtraEditors.GroupControl();
            this.tlpLicensing = new System.Windows.Forms.TableLayoutPanel();
            this.lblServerName = new DevExpress.XtraEditors.LabelControl();
            this.lblPort = new DevExpress.XtraEditors.LabelControl();
            this.lblTimeOut = new DevExpress.XtraEditors.LabelControl();
            this.txtServerName = new DevExpress.XtraEditors.TextEdit();
            this.numPort = new DevExpress.XtraEditors.SpinEdit();
            this.numTimeOut = new DevExpress.XtraEditors.SpinEdit();
            this.lblLicenseNumber = new DevExpress.XtraEditors.LabelControl();
            this.txtLicenseNumber = new DevExpress.XtraEditors.TextEdit();
            this.rdbCloudLicensing = new DevExpress.XtraEditors.CheckEdit();
            this.rdbLocalLicense = new DevExpress.XtraEditors.CheckEdit();
            this.rdbNetworkLicensing = new DevExpress.XtraEditors.CheckEdit();
            ((System.ComponentModel.ISupportInitialize)(this.grpLicensing)).BeginInit();
            this.grpLicensing.SuspendLayout();
            this.tlpLicensing.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtServerName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numPort.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numTimeOut.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLicenseNumber.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdbCloudLicensing.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdbLocalLicense.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdbNetworkLicensing.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // grpLicensing
            // 
            this.grpLicensing.Controls.Add(this.tlpLicensing);
            resources.ApplyResources(this.grpLicensing, "grpLicensing");
            this.grpLicensing.Name = "grpLicensing";
            // 
            // tlpLicensing
            // 
            resources.ApplyResources(this.tlpLicensing, "tlpLicensing");
            this.tlpLicensing.Controls.Add(this.lblServerName, 2, 5);
            this.tlpLicensing.Controls.Add(this.lblPort, 2, 6);
            this.tlpLicensing.Controls.Add(this.lblTimeOut, 2, 7);
            this.tlpLicensing.Controls.Add(this.txtServerName, 3, 5);
            this.tlpLicensing.Controls.Add(this.numPort, 3, 6);
            this.tlpLicensing.Controls.Add(this.numTimeOut, 3, 7);
            this.tlpLicensing.Controls.Add(this.lblLicenseNumber, 2, 2);
            this.tlpLicensing.Controls.Add(this.txtLicenseNumber, 3, 2);
            this.tlpLicensing.Controls.Add(this.rdbCloudLicensing, 1, 1);
            this.tlpLicensing.Controls.Add(this.rdbLocalLicense, 1, 3);
            this.tlpLicensing.Controls.Add(this.rdbNetworkLicensing, 1, 4);
            this.tlpLicensing.Name = "tlpLicensing";
            // 
            // lblServerName
            // 
            resources.ApplyResources(this.lblServerName, "lblServerName");
            this.lblServerName.Name = "lblServerName";
            // 
            // lblPort
            // 
            resources.ApplyResources(this.lblPort, "lblPort");
            this.lblPort.Name = "lblPort";
            // 
            // lblTimeOut
            // 
            resources.ApplyResources(this.lblTimeOut, "lblTimeOut");
            this.lblTimeOut.Name = "lblTimeOut";
            // 
            // txtServerName
            // 
            resources.ApplyResources(this.txtServerName, "txtServerName");
            this.txtServerName.Name = "txtServerName";
            // 
            // numPort
            // 
            resources.ApplyResources(this.numPort, "numPort");
            this.numPort.Name = "numPort";
            this.numPort.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("numPort.Properties.Buttons"))))});
            this.numPort.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.numPort.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.numPort.Properties.IsFloatValue = false;
            this.numPort.Properties.Mask.EditMask = resources.GetString("numPort.Properties.Mask.EditMask");
            this.numPort.Properties.MaxValue = new decimal(new int[] {
            99999,
            0,
            0,
            0});
            // 
            // numTimeOut
            // 
            resources.ApplyResources(this.numTimeOut, "numTimeOut");
            this.numTimeOut.Name = "numTimeOut";
            this.numTimeOut.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("numTimeOut.Properties.Buttons"))))});
            this.numTimeOut.Properties.MaxValue = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numTimeOut.Properties.MinValue = new decimal(new int[] {
            10,
            0,
            0,
            0});
            // 
            // lblLicenseNumber
            // 
            resources.ApplyResources(this.lblLicenseNumber, "lblLicenseNumber");
            this.lblLicenseNumber.Name = "lblLicenseNumber";
            // 
            // txtLicenseNumber
            // 
            resources.ApplyResources(this.txtLicenseNumber, "txtLicenseNumber");
            this.txtLicenseNumber.Name = "txtLicenseNumber";
            // 
            // rdbCloudLicensing
            // 
            this.tlpLicensing.SetColumnSpan(this.rdbCloudLicensing, 3);
            resources.ApplyResources(this.rdbCloudLicensing, "rdbCloudLicensing");
            this.rdbCloudLicensing.Name = "rdbCloudLicensing";
            this.rdbCloudLicensing.Properties.AllowFocused = false;
            this.rdbCloudLicensing.Properties.Caption = resources.GetString("rdbCloudLicensing.Properties.Caption");
            this.rdbCloudLicensing.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Radio;
            this.rdbCloudLicensing.Properties.RadioGroupIndex = 1;
            this.rdbCloudLicensing.TabStop = false;
            // 
            // rdbLocalLicense
            // 
            this.tlpLicensing.SetColumnSpan(this.rdbLocalLicense, 3);
            resources.ApplyResources(this.rdbLocalLicense, "rdbLocalLicense");
            this.rdbLocalLicense.Name = "rdbLocalLicense";
            this.rdbLocalLicense.Properties.AllowFocused = false;
            this.rdbLocalLicense.Properties.Caption = resources.GetString("rdbLocalLicense.Properties.Caption");
            this.rdbLocalLicense.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Radio;
            this.rdbLocalLicense.Properties.RadioGroupIndex = 1;
            this.rdbLocalLicense.TabStop = false;
            // 
            // rdbNetworkLicensing
            // 
            this.tlpLicensing.SetColumnSpan(this.rdbNetworkLicensing, 3);
            resources.ApplyResources(this.rdbNetworkLicensing, "rdbNetworkLicensing");
            this.rdbNetworkLicensing.Name = "rdbNetworkLicensing";
            this.rdbNetworkLicensing.Properties.AllowFocused = false;
            this.rdbNetworkLicensing.Properties.Caption = resources.GetString("rdbNetworkLicensing.Properties.Caption");
            this.rdbNetworkLicensing.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Radio;
            this.rdbNetworkLicensing.Properties.RadioGroupIndex = 1;
            this.rdbNetworkLicensing.TabStop = false;
            // 
            // uctOptionsLicense
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.grpLicensing);
            this.Name = "uctOptionsLicense";
            ((System.ComponentModel.ISupportInitialize)(this.grpLicensing)).EndInit();
            this.grpLicensing.ResumeLayout(false);
            this.tlpLicensing.ResumeLayout(false);
            this.tlpLicensing.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtServerName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numPort.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numTimeOut.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLicenseNumber.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdbCloudLicensing.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdbLocalLicense.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdbNetworkLicensing.Properties)).EndInit();
            this.ResumeLayout(false);
        }

        internal DevExpress.XtraEditors.GroupControl grpLicensing;
        internal System.Windows.Forms.TableLayoutPanel tlpLicensing;
        internal DevExpress.XtraEditors.LabelControl lblServerName;
        internal DevExpress.XtraEditors.LabelControl lblPort;
        internal DevExpress.XtraEditors.LabelControl lblTimeOut;
        internal DevExpress.XtraEditors.TextEdit txtServerName;
        internal DevExpress.XtraEditors.SpinEdit numPort;
        internal DevExpress.XtraEditors.SpinEdit numTimeOut;
        internal DevExpress.XtraEditors.LabelControl lblLicenseNumber;
        internal DevExpress.XtraEditors.TextEdit txtLicenseNumber;
        private DevExpress.XtraEditors.CheckEdit rdbCloudLicensing;
        private DevExpress.XtraEditors.CheckEdit rdbLocalLicense;
        private DevExpress.XtraEditors.CheckEdit rdbNetworkLicensing;
    }
}
