namespace Talratra.Testplan.Common.CommonTolerances.UI
{
    partial class frmEditPropertyFilter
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

        #region Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmEditPropertyFilter));
            tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            lblProperty = new DevExpress.XtraEditors.LabelControl();
            lblTextValue = new DevExpress.XtraEditors.LabelControl();
            lblNumericValue = new DevExpress.XtraEditors.LabelControl();
            lblBoolValue = new DevExpress.XtraEditors.LabelControl();
            lblListValue = new DevExpress.XtraEditors.LabelControl();
            cmbProperties = new DevExpress.XtraEditors.ComboBoxEdit();
            txtTextValue = new DevExpress.XtraEditors.TextEdit();
            spinNumericValue = new DevExpress.XtraEditors.SpinEdit();
            chkBoolValue = new DevExpress.XtraEditors.CheckEdit();
            cmbListValues = new DevExpress.XtraEditors.ComboBoxEdit();
            btnCancel = new DevExpress.XtraEditors.SimpleButton();
            btnOK = new DevExpress.XtraEditors.SimpleButton();
            tableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)cmbProperties.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtTextValue.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)spinNumericValue.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)chkBoolValue.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cmbListValues.Properties).BeginInit();
            SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            resources.ApplyResources(tableLayoutPanel1, "tableLayoutPanel1");
            tableLayoutPanel1.Controls.Add(lblProperty, 1, 1);
            tableLayoutPanel1.Controls.Add(lblTextValue, 1, 3);
            tableLayoutPanel1.Controls.Add(lblNumericValue, 1, 5);
            tableLayoutPanel1.Controls.Add(lblBoolValue, 1, 7);
            tableLayoutPanel1.Controls.Add(lblListValue, 1, 9);
            tableLayoutPanel1.Controls.Add(cmbProperties, 1, 2);
            tableLayoutPanel1.Controls.Add(txtTextValue, 1, 4);
            tableLayoutPanel1.Controls.Add(spinNumericValue, 1, 6);
            tableLayoutPanel1.Controls.Add(chkBoolValue, 1, 8);
            tableLayoutPanel1.Controls.Add(cmbListValues, 1, 10);
            tableLayoutPanel1.Controls.Add(btnCancel, 2, 12);
            tableLayoutPanel1.Controls.Add(btnOK, 1, 12);
            tableLayoutPanel1.Name = "tableLayoutPanel1";
            // 
            // lblProperty
            // 
            resources.ApplyResources(lblProperty, "lblProperty");
            lblProperty.Name = "lblProperty";
            // 
            // lblTextValue
            // 
            resources.ApplyResources(lblTextValue, "lblTextValue");
            lblTextValue.Name = "lblTextValue";
            // 
            // lblNumericValue
            // 
            resources.ApplyResources(lblNumericValue, "lblNumericValue");
            lblNumericValue.Name = "lblNumericValue";
            // 
            // lblBoolValue
            // 
            resources.ApplyResources(lblBoolValue, "lblBoolValue");
            lblBoolValue.Name = "lblBoolValue";
            // 
            // lblListValue
            // 
            resources.ApplyResources(lblListValue, "lblListValue");
            lblListValue.Name = "lblListValue";
            // 
            // cmbProperties
            // 
            tableLayoutPanel1.SetColumnSpan(cmbProperties, 2);
            resources.ApplyResources(cmbProperties, "cmbProperties");
            cmbProperties.Name = "cmbProperties";
            cmbProperties.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton((DevExpress.XtraEditors.Controls.ButtonPredefines)resources.GetObject("cmbProperties.Properties.Buttons")) });
            cmbProperties.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // txtTextValue
            // 
            tableLayoutPanel1.SetColumnSpan(txtTextValue, 2);
            resources.ApplyResources(txtTextValue, "txtTextValue");
            txtTextValue.Name = "txtTextValue";
            // 
            // spinNumericValue
            // 
            tableLayoutPanel1.SetColumnSpan(spinNumericValue, 2);
            resources.ApplyResources(spinNumericValue, "spinNumericValue");
            spinNumericValue.Name = "spinNumericValue";
            spinNumericValue.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton((DevExpress.XtraEditors.Controls.ButtonPredefines)resources.GetObject("spinNumericValue.Properties.Buttons")) });
            // 
            // chkBoolValue
            // 
            tableLayoutPanel1.SetColumnSpan(chkBoolValue, 2);
            resources.ApplyResources(chkBoolValue, "chkBoolValue");
            chkBoolValue.Name = "chkBoolValue";
            chkBoolValue.Properties.Caption = resources.GetString("chkBoolValue.Properties.Caption");
            // 
            // cmbListValues
            // 
            tableLayoutPanel1.SetColumnSpan(cmbListValues, 2);
            resources.ApplyResources(cmbListValues, "cmbListValues");
            cmbListValues.Name = "cmbListValues";
            cmbListValues.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton((DevExpress.XtraEditors.Controls.ButtonPredefines)resources.GetObject("cmbListValues.Properties.Buttons")) });
            cmbListValues.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // btnCancel
            // 
            resources.ApplyResources(btnCancel, "btnCancel");
            btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            btnCancel.Name = "btnCancel";
            btnCancel.Click += btnCancel_Click;
            // 
            // btnOK
            // 
            resources.ApplyResources(btnOK, "btnOK");
            btnOK.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            btnOK.Name = "btnOK";
            btnOK.Click += btnOK_Click;
            // 
            // frmEditPropertyFilter
            // 
            resources.ApplyResources(this, "$this");
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            Controls.Add(tableLayoutPanel1);
            IconOptions.Icon = (System.Drawing.Icon)resources.GetObject("frmEditPropertyFilter.IconOptions.Icon");
            Name = "frmEditPropertyFilter";
            tableLayoutPanel1.ResumeLayout(false);
            tableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)cmbProperties.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtTextValue.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)spinNumericValue.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)chkBoolValue.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)cmbListValues.Properties).EndInit();
            ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private DevExpress.XtraEditors.LabelControl lblProperty;
        private DevExpress.XtraEditors.LabelControl lblTextValue;
        private DevExpress.XtraEditors.LabelControl lblNumericValue;
        private DevExpress.XtraEditors.LabelControl lblBoolValue;
        private DevExpress.XtraEditors.LabelControl lblListValue;
        private DevExpress.XtraEditors.ComboBoxEdit cmbProperties;
        private DevExpress.XtraEditors.TextEdit txtTextValue;
        private DevExpress.XtraEditors.SpinEdit spinNumericValue;
        private DevExpress.XtraEditors.CheckEdit chkBoolValue;
        private DevExpress.XtraEditors.ComboBoxEdit cmbListValues;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraEditors.SimpleButton btnOK;
    }
}
