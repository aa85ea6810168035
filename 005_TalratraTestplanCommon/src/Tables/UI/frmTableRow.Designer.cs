namespace Talratra.Testplan.Common.Tables.UI
{
    partial class frmTableRow : Talratra.Settings.Forms.XtraFormExt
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
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal DevExpress.XtraEditors.LabelControl lblHeader;
        internal DevExpress.XtraEditors.LabelControl lblValue;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbAlignment;
        internal DevExpress.XtraEditors.TextEdit txtValue;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
        internal DevExpress.XtraEditors.SimpleButton btnOK;
        internal DevExpress.XtraEditors.LabelControl lblAlignment;

        internal DevExpress.XtraEditors.CheckEdit chkHeader;
        //HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
        //Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        //Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmTableRow));
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.lblHeader = new DevExpress.XtraEditors.LabelControl();
            this.lblValue = new DevExpress.XtraEditors.LabelControl();
            this.cmbAlignment = new DevExpress.XtraEditors.ComboBoxEdit();
            this.txtValue = new DevExpress.XtraEditors.TextEdit();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.lblAlignment = new DevExpress.XtraEditors.LabelControl();
            this.chkHeader = new DevExpress.XtraEditors.CheckEdit();
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAlignment.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkHeader.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.Controls.Add(this.lblHeader, 1, 1);
            this.TableLayoutPanel1.Controls.Add(this.lblValue, 1, 5);
            this.TableLayoutPanel1.Controls.Add(this.cmbAlignment, 1, 4);
            this.TableLayoutPanel1.Controls.Add(this.txtValue, 1, 6);
            this.TableLayoutPanel1.Controls.Add(this.btnCancel, 2, 8);
            this.TableLayoutPanel1.Controls.Add(this.btnOK, 1, 8);
            this.TableLayoutPanel1.Controls.Add(this.lblAlignment, 1, 3);
            this.TableLayoutPanel1.Controls.Add(this.chkHeader, 1, 2);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // lblHeader
            // 
            resources.ApplyResources(this.lblHeader, "lblHeader");
            this.lblHeader.Name = "lblHeader";
            // 
            // lblValue
            // 
            resources.ApplyResources(this.lblValue, "lblValue");
            this.lblValue.Name = "lblValue";
            // 
            // cmbAlignment
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.cmbAlignment, 2);
            resources.ApplyResources(this.cmbAlignment, "cmbAlignment");
            this.cmbAlignment.Name = "cmbAlignment";
            this.cmbAlignment.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbAlignment.Properties.Buttons")))) });
            this.cmbAlignment.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            // 
            // txtValue
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.txtValue, 2);
            resources.ApplyResources(this.txtValue, "txtValue");
            this.txtValue.Name = "txtValue";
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
            // lblAlignment
            // 
            resources.ApplyResources(this.lblAlignment, "lblAlignment");
            this.lblAlignment.Name = "lblAlignment";
            // 
            // chkHeader
            // 
            resources.ApplyResources(this.chkHeader, "chkHeader");
            this.chkHeader.Name = "chkHeader";
            this.chkHeader.Properties.Caption = resources.GetString("chkHeader.Properties.Caption");
            // 
            // frmTableRow
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.TableLayoutPanel1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmTableRow";
            this.TableLayoutPanel1.ResumeLayout(false);
            this.TableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAlignment.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkHeader.Properties)).EndInit();
            this.ResumeLayout(false);

        }
    }
}
