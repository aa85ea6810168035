namespace Talratra.Testplan.Common.Tables.UI
{
    partial class frmTableValue : Talratra.Settings.Forms.XtraFormExt
    {
        //Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        //Wird vom Windows Form-Designer benötigt.
        private System.ComponentModel.IContainer components;
        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.LabelControl lblTestStepType;
        internal DevExpress.XtraEditors.LabelControl lblProperty;
        internal DevExpress.XtraEditors.LabelControl lblValue;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbTestStepType;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbProperty;
        internal DevExpress.XtraEditors.TextEdit txtValue;
        internal DevExpress.XtraEditors.SimpleButton btnAddValue;
        internal DevExpress.XtraEditors.ListBoxControl lvValues;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
        internal DevExpress.XtraEditors.SimpleButton btnOK;
        internal DevExpress.XtraEditors.SimpleButton btnDeleteValue;
        internal DevExpress.XtraEditors.SimpleButton btnUpValue;
        internal DevExpress.XtraEditors.SimpleButton btnDownValue;
        //HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
        //Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        //Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmTableValue));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.lblTestStepType = new DevExpress.XtraEditors.LabelControl();
            this.lblProperty = new DevExpress.XtraEditors.LabelControl();
            this.lblValue = new DevExpress.XtraEditors.LabelControl();
            this.cmbTestStepType = new DevExpress.XtraEditors.ComboBoxEdit();
            this.cmbProperty = new DevExpress.XtraEditors.ComboBoxEdit();
            this.txtValue = new DevExpress.XtraEditors.TextEdit();
            this.btnAddValue = new DevExpress.XtraEditors.SimpleButton();
            this.lvValues = new DevExpress.XtraEditors.ListBoxControl();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.btnDeleteValue = new DevExpress.XtraEditors.SimpleButton();
            this.btnUpValue = new DevExpress.XtraEditors.SimpleButton();
            this.btnDownValue = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestStepType.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbProperty.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lvValues)).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.lblTestStepType, 1, 1);
            this.tlpMain.Controls.Add(this.lblProperty, 1, 3);
            this.tlpMain.Controls.Add(this.lblValue, 1, 5);
            this.tlpMain.Controls.Add(this.cmbTestStepType, 1, 2);
            this.tlpMain.Controls.Add(this.cmbProperty, 1, 4);
            this.tlpMain.Controls.Add(this.txtValue, 1, 6);
            this.tlpMain.Controls.Add(this.btnAddValue, 4, 6);
            this.tlpMain.Controls.Add(this.lvValues, 1, 8);
            this.tlpMain.Controls.Add(this.btnOK, 1, 13);
            this.tlpMain.Controls.Add(this.btnDeleteValue, 4, 8);
            this.tlpMain.Controls.Add(this.btnUpValue, 4, 9);
            this.tlpMain.Controls.Add(this.btnDownValue, 4, 10);
            this.tlpMain.Controls.Add(this.btnCancel, 2, 13);
            this.tlpMain.Name = "tlpMain";
            // 
            // lblTestStepType
            // 
            resources.ApplyResources(this.lblTestStepType, "lblTestStepType");
            this.lblTestStepType.Name = "lblTestStepType";
            // 
            // lblProperty
            // 
            resources.ApplyResources(this.lblProperty, "lblProperty");
            this.lblProperty.Name = "lblProperty";
            // 
            // lblValue
            // 
            resources.ApplyResources(this.lblValue, "lblValue");
            this.lblValue.Name = "lblValue";
            // 
            // cmbTestStepType
            // 
            this.tlpMain.SetColumnSpan(this.cmbTestStepType, 2);
            resources.ApplyResources(this.cmbTestStepType, "cmbTestStepType");
            this.cmbTestStepType.Name = "cmbTestStepType";
            this.cmbTestStepType.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbTestStepType.Properties.Buttons")))) });
            this.cmbTestStepType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            // 
            // cmbProperty
            // 
            this.tlpMain.SetColumnSpan(this.cmbProperty, 2);
            resources.ApplyResources(this.cmbProperty, "cmbProperty");
            this.cmbProperty.Name = "cmbProperty";
            this.cmbProperty.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbProperty.Properties.Buttons")))) });
            this.cmbProperty.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            // 
            // txtValue
            // 
            this.tlpMain.SetColumnSpan(this.txtValue, 2);
            resources.ApplyResources(this.txtValue, "txtValue");
            this.txtValue.Name = "txtValue";
            this.txtValue.Properties.ReadOnly = true;
            // 
            // btnAddValue
            // 
            resources.ApplyResources(this.btnAddValue, "btnAddValue");
            this.btnAddValue.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
            this.btnAddValue.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnAddValue.Name = "btnAddValue";
            // 
            // lvValues
            // 
            this.tlpMain.SetColumnSpan(this.lvValues, 2);
            resources.ApplyResources(this.lvValues, "lvValues");
            this.lvValues.Name = "lvValues";
            this.tlpMain.SetRowSpan(this.lvValues, 4);
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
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
            // btnCancel
            // 
            this.tlpMain.SetColumnSpan(this.btnCancel, 3);
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            // 
            // frmTableValue
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.Name = "frmTableValue";
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestStepType.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbProperty.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lvValues)).EndInit();
            this.ResumeLayout(false);

        }
    }
}
