namespace Talratra.Testplan.Common.Tables.UI
{
    public partial class frmTableOptions : Talratra.Settings.Forms.XtraFormExt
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

        // Wird für den Windows Form-Designer benötigt.
        private System.ComponentModel.IContainer components;

        // Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
        // Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        // Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(frmTableOptions));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.grpCommonTolerances = new DevExpress.XtraEditors.GroupControl();
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.lblAddTolerances = new DevExpress.XtraEditors.LabelControl();
            this.lblToleranceClass = new DevExpress.XtraEditors.LabelControl();
            this.cmbCommonTolerances = new DevExpress.XtraEditors.ComboBoxEdit();
            this.chkAddTolerances = new DevExpress.XtraEditors.CheckEdit();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.grpTableDefinition = new DevExpress.XtraEditors.GroupControl();
            this.TableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
            this.lblDefinition = new DevExpress.XtraEditors.LabelControl();
            this.cmbTableDefinition = new DevExpress.XtraEditors.ComboBoxEdit();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grpCommonTolerances)).BeginInit();
            this.grpCommonTolerances.SuspendLayout();
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCommonTolerances.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAddTolerances.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpTableDefinition)).BeginInit();
            this.grpTableDefinition.SuspendLayout();
            this.TableLayoutPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTableDefinition.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.grpCommonTolerances, 1, 2);
            this.tlpMain.Controls.Add(this.btnCancel, 2, 3);
            this.tlpMain.Controls.Add(this.btnOK, 1, 3);
            this.tlpMain.Controls.Add(this.grpTableDefinition, 1, 1);
            this.tlpMain.Name = "tlpMain";
            // 
            // grpCommonTolerances
            // 
            resources.ApplyResources(this.grpCommonTolerances, "grpCommonTolerances");
            this.tlpMain.SetColumnSpan(this.grpCommonTolerances, 2);
            this.grpCommonTolerances.Controls.Add(this.TableLayoutPanel1);
            this.grpCommonTolerances.Name = "grpCommonTolerances";
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.Controls.Add(this.lblAddTolerances, 1, 1);
            this.TableLayoutPanel1.Controls.Add(this.lblToleranceClass, 1, 2);
            this.TableLayoutPanel1.Controls.Add(this.cmbCommonTolerances, 2, 2);
            this.TableLayoutPanel1.Controls.Add(this.chkAddTolerances, 2, 1);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // lblAddTolerances
            // 
            resources.ApplyResources(this.lblAddTolerances, "lblAddTolerances");
            this.lblAddTolerances.Name = "lblAddTolerances";
            // 
            // lblToleranceClass
            // 
            resources.ApplyResources(this.lblToleranceClass, "lblToleranceClass");
            this.lblToleranceClass.Name = "lblToleranceClass";
            // 
            // cmbCommonTolerances
            // 
            resources.ApplyResources(this.cmbCommonTolerances, "cmbCommonTolerances");
            this.TableLayoutPanel1.SetColumnSpan(this.cmbCommonTolerances, 2);
            this.cmbCommonTolerances.Name = "cmbCommonTolerances";
            this.cmbCommonTolerances.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbCommonTolerances.Properties.Buttons"))))});
            this.cmbCommonTolerances.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // chkAddTolerances
            // 
            resources.ApplyResources(this.chkAddTolerances, "chkAddTolerances");
            this.chkAddTolerances.Name = "chkAddTolerances";
            this.chkAddTolerances.Properties.Caption = resources.GetString("chkAddTolerances.Properties.Caption");
            this.chkAddTolerances.Properties.DisplayValueChecked = resources.GetString("chkAddTolerances.Properties.DisplayValueChecked");
            this.chkAddTolerances.Properties.DisplayValueGrayed = resources.GetString("chkAddTolerances.Properties.DisplayValueGrayed");
            this.chkAddTolerances.Properties.DisplayValueUnchecked = resources.GetString("chkAddTolerances.Properties.DisplayValueUnchecked");
            this.chkAddTolerances.Properties.GlyphVerticalAlignment = (DevExpress.Utils.VertAlignment)(resources.GetObject("chkAddTolerances.Properties.GlyphVerticalAlignment"));
            // 
            // btnCancel
            // 
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Name = "btnCancel";
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            // 
            // grpTableDefinition
            // 
            resources.ApplyResources(this.grpTableDefinition, "grpTableDefinition");
            this.tlpMain.SetColumnSpan(this.grpTableDefinition, 2);
            this.grpTableDefinition.Controls.Add(this.TableLayoutPanel2);
            this.grpTableDefinition.Name = "grpTableDefinition";
            // 
            // TableLayoutPanel2
            // 
            resources.ApplyResources(this.TableLayoutPanel2, "TableLayoutPanel2");
            this.TableLayoutPanel2.Controls.Add(this.lblDefinition, 1, 1);
            this.TableLayoutPanel2.Controls.Add(this.cmbTableDefinition, 2, 1);
            this.TableLayoutPanel2.Name = "TableLayoutPanel2";
            // 
            // lblDefinition
            // 
            resources.ApplyResources(this.lblDefinition, "lblDefinition");
            this.lblDefinition.Name = "lblDefinition";
            // 
            // cmbTableDefinition
            // 
            resources.ApplyResources(this.cmbTableDefinition, "cmbTableDefinition");
            this.cmbTableDefinition.Name = "cmbTableDefinition";
            this.cmbTableDefinition.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbTableDefinition.Properties.Buttons"))))});
            this.cmbTableDefinition.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // frmTableOptions
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmTableOptions";
            this.tlpMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grpCommonTolerances)).EndInit();
            this.grpCommonTolerances.ResumeLayout(false);
            this.TableLayoutPanel1.ResumeLayout(false);
            this.TableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCommonTolerances.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAddTolerances.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpTableDefinition)).EndInit();
            this.grpTableDefinition.ResumeLayout(false);
            this.TableLayoutPanel2.ResumeLayout(false);
            this.TableLayoutPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTableDefinition.Properties)).EndInit();
            this.ResumeLayout(false);

        }
        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.GroupControl grpCommonTolerances;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal DevExpress.XtraEditors.LabelControl lblAddTolerances;
        internal DevExpress.XtraEditors.LabelControl lblToleranceClass;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbCommonTolerances;
        internal DevExpress.XtraEditors.CheckEdit chkAddTolerances;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
        internal DevExpress.XtraEditors.SimpleButton btnOK;
        internal DevExpress.XtraEditors.GroupControl grpTableDefinition;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel2;
        internal DevExpress.XtraEditors.LabelControl lblDefinition;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbTableDefinition;
    }
}
