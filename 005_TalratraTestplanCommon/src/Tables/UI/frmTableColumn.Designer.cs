namespace Talratra.Testplan.Common.Tables.UI
{
    public partial class frmTableColumn : Talratra.Settings.Forms.XtraFormExt
    {

        // Das Formular überschreibt den Bereinigungscode der Basisklasse.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        // Wird vom Windows Form-Designer benötigt.
        private System.ComponentModel.IContainer components;

        // Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
        // Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        // Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(frmTableColumn));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.btnValue2 = new DevExpress.XtraEditors.SimpleButton();
            this.lblName = new DevExpress.XtraEditors.LabelControl();
            this.lblWidth = new DevExpress.XtraEditors.LabelControl();
            this.lblAlignment = new DevExpress.XtraEditors.LabelControl();
            this.lblValue1 = new DevExpress.XtraEditors.LabelControl();
            this.lblValue2 = new DevExpress.XtraEditors.LabelControl();
            this.txtName = new DevExpress.XtraEditors.TextEdit();
            this.numWidth = new DevExpress.XtraEditors.SpinEdit();
            this.cmbAlignment = new DevExpress.XtraEditors.ComboBoxEdit();
            this.txtValue1 = new DevExpress.XtraEditors.TextEdit();
            this.txtValue2 = new DevExpress.XtraEditors.TextEdit();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.btnValue1 = new DevExpress.XtraEditors.SimpleButton();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtName.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.numWidth.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cmbAlignment.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtValue1.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtValue2.Properties).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.btnValue2, 3, 10);
            this.tlpMain.Controls.Add(this.lblName, 1, 1);
            this.tlpMain.Controls.Add(this.lblWidth, 1, 3);
            this.tlpMain.Controls.Add(this.lblAlignment, 1, 5);
            this.tlpMain.Controls.Add(this.lblValue1, 1, 7);
            this.tlpMain.Controls.Add(this.lblValue2, 1, 9);
            this.tlpMain.Controls.Add(this.txtName, 1, 2);
            this.tlpMain.Controls.Add(this.numWidth, 1, 4);
            this.tlpMain.Controls.Add(this.cmbAlignment, 1, 6);
            this.tlpMain.Controls.Add(this.txtValue1, 1, 8);
            this.tlpMain.Controls.Add(this.txtValue2, 1, 10);
            this.tlpMain.Controls.Add(this.btnCancel, 2, 12);
            this.tlpMain.Controls.Add(this.btnOK, 1, 12);
            this.tlpMain.Controls.Add(this.btnValue1, 3, 8);
            this.tlpMain.Name = "tlpMain";
            // 
            // btnValue2
            // 
            resources.ApplyResources(this.btnValue2, "btnValue2");
            this.btnValue2.Name = "btnValue2";
            // 
            // lblName
            // 
            resources.ApplyResources(this.lblName, "lblName");
            this.lblName.Name = "lblName";
            // 
            // lblWidth
            // 
            resources.ApplyResources(this.lblWidth, "lblWidth");
            this.lblWidth.Name = "lblWidth";
            // 
            // lblAlignment
            // 
            resources.ApplyResources(this.lblAlignment, "lblAlignment");
            this.lblAlignment.Name = "lblAlignment";
            // 
            // lblValue1
            // 
            resources.ApplyResources(this.lblValue1, "lblValue1");
            this.lblValue1.Name = "lblValue1";
            // 
            // lblValue2
            // 
            resources.ApplyResources(this.lblValue2, "lblValue2");
            this.lblValue2.Name = "lblValue2";
            // 
            // txtName
            // 
            resources.ApplyResources(this.txtName, "txtName");
            this.tlpMain.SetColumnSpan(this.txtName, 3);
            this.txtName.Name = "txtName";
            // 
            // numWidth
            // 
            resources.ApplyResources(this.numWidth, "numWidth");
            this.tlpMain.SetColumnSpan(this.numWidth, 3);
            this.numWidth.Name = "numWidth";
            this.numWidth.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("numWidth.Properties.Buttons"))))});
            this.numWidth.Properties.MaxValue = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numWidth.Properties.MinValue = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // cmbAlignment
            // 
            resources.ApplyResources(this.cmbAlignment, "cmbAlignment");
            this.tlpMain.SetColumnSpan(this.cmbAlignment, 3);
            this.cmbAlignment.Name = "cmbAlignment";
            this.cmbAlignment.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbAlignment.Properties.Buttons"))))});
            this.cmbAlignment.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // txtValue1
            // 
            resources.ApplyResources(this.txtValue1, "txtValue1");
            this.tlpMain.SetColumnSpan(this.txtValue1, 2);
            this.txtValue1.Name = "txtValue1";
            // 
            // txtValue2
            // 
            resources.ApplyResources(this.txtValue2, "txtValue2");
            this.tlpMain.SetColumnSpan(this.txtValue2, 2);
            this.txtValue2.Name = "txtValue2";
            // 
            // btnCancel
            // 
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.tlpMain.SetColumnSpan(this.btnCancel, 2);
            this.btnCancel.Name = "btnCancel";
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            // 
            // btnValue1
            // 
            resources.ApplyResources(this.btnValue1, "btnValue1");
            this.btnValue1.Name = "btnValue1";
            // 
            // frmTableColumn
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmTableColumn";
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtName.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.numWidth.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cmbAlignment.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtValue1.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtValue2.Properties).EndInit();
            this.ResumeLayout(false);

        }
        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.SimpleButton btnValue2;
        internal DevExpress.XtraEditors.LabelControl lblName;
        internal DevExpress.XtraEditors.LabelControl lblWidth;
        internal DevExpress.XtraEditors.LabelControl lblAlignment;
        internal DevExpress.XtraEditors.LabelControl lblValue1;
        internal DevExpress.XtraEditors.LabelControl lblValue2;
        internal DevExpress.XtraEditors.TextEdit txtName;
        internal DevExpress.XtraEditors.SpinEdit numWidth;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbAlignment;
        internal DevExpress.XtraEditors.TextEdit txtValue1;
        internal DevExpress.XtraEditors.TextEdit txtValue2;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
        internal DevExpress.XtraEditors.SimpleButton btnOK;
        internal DevExpress.XtraEditors.SimpleButton btnValue1;
    }
}
