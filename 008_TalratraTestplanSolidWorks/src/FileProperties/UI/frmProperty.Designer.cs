namespace Talratra.Testplan.SolidWorks.FileProperties.UI
{
    partial class frmProperty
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

        #region Vom Komponenten-Designer generierter Code

        /// <summary>
        /// Erforderliche Methode für die Designerunterstützung.
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmProperty));
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.lblPropertyName = new DevExpress.XtraEditors.LabelControl();
            this.lblPropertySet = new DevExpress.XtraEditors.LabelControl();
            this.lblSource = new DevExpress.XtraEditors.LabelControl();
            this.lblExcelKey = new DevExpress.XtraEditors.LabelControl();
            this.lblRowIndex = new DevExpress.XtraEditors.LabelControl();
            this.txtExcelKey = new DevExpress.XtraEditors.TextEdit();
            this.numRowIndex = new DevExpress.XtraEditors.SpinEdit();
            this.cmbPropertySet = new DevExpress.XtraEditors.ComboBoxEdit();
            this.cmbPropertySource = new DevExpress.XtraEditors.ComboBoxEdit();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.btnEditPropertyName = new DevExpress.XtraEditors.ButtonEdit();
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtExcelKey.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numRowIndex.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbPropertySet.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbPropertySource.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnEditPropertyName.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.Controls.Add(this.lblPropertyName, 1, 1);
            this.TableLayoutPanel1.Controls.Add(this.lblPropertySet, 1, 2);
            this.TableLayoutPanel1.Controls.Add(this.lblSource, 1, 3);
            this.TableLayoutPanel1.Controls.Add(this.lblExcelKey, 1, 4);
            this.TableLayoutPanel1.Controls.Add(this.lblRowIndex, 1, 5);
            this.TableLayoutPanel1.Controls.Add(this.txtExcelKey, 2, 4);
            this.TableLayoutPanel1.Controls.Add(this.numRowIndex, 2, 5);
            this.TableLayoutPanel1.Controls.Add(this.cmbPropertySet, 2, 2);
            this.TableLayoutPanel1.Controls.Add(this.cmbPropertySource, 2, 3);
            this.TableLayoutPanel1.Controls.Add(this.btnCancel, 3, 7);
            this.TableLayoutPanel1.Controls.Add(this.btnOK, 2, 7);
            this.TableLayoutPanel1.Controls.Add(this.btnEditPropertyName, 2, 1);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // lblPropertyName
            // 
            resources.ApplyResources(this.lblPropertyName, "lblPropertyName");
            this.lblPropertyName.Name = "lblPropertyName";
            // 
            // lblPropertySet
            // 
            resources.ApplyResources(this.lblPropertySet, "lblPropertySet");
            this.lblPropertySet.Name = "lblPropertySet";
            // 
            // lblSource
            // 
            resources.ApplyResources(this.lblSource, "lblSource");
            this.lblSource.Name = "lblSource";
            // 
            // lblExcelKey
            // 
            resources.ApplyResources(this.lblExcelKey, "lblExcelKey");
            this.lblExcelKey.Name = "lblExcelKey";
            // 
            // lblRowIndex
            // 
            resources.ApplyResources(this.lblRowIndex, "lblRowIndex");
            this.lblRowIndex.Name = "lblRowIndex";
            // 
            // txtExcelKey
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.txtExcelKey, 2);
            resources.ApplyResources(this.txtExcelKey, "txtExcelKey");
            this.txtExcelKey.Name = "txtExcelKey";
            this.txtExcelKey.Properties.ReadOnly = true;
            // 
            // numRowIndex
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.numRowIndex, 2);
            resources.ApplyResources(this.numRowIndex, "numRowIndex");
            this.numRowIndex.Name = "numRowIndex";
            this.numRowIndex.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("numRowIndex.Properties.Buttons"))))});
            this.numRowIndex.Properties.IsFloatValue = false;
            this.numRowIndex.Properties.Mask.EditMask = resources.GetString("numRowIndex.Properties.Mask.EditMask");
            // 
            // cmbPropertySet
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.cmbPropertySet, 2);
            resources.ApplyResources(this.cmbPropertySet, "cmbPropertySet");
            this.cmbPropertySet.Name = "cmbPropertySet";
            this.cmbPropertySet.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbPropertySet.Properties.Buttons"))))});
            this.cmbPropertySet.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // cmbPropertySource
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.cmbPropertySource, 2);
            resources.ApplyResources(this.cmbPropertySource, "cmbPropertySource");
            this.cmbPropertySource.Name = "cmbPropertySource";
            this.cmbPropertySource.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbPropertySource.Properties.Buttons"))))});
            this.cmbPropertySource.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // btnCancel
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.btnCancel, 2);
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            // 
            // btnEditPropertyName
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.btnEditPropertyName, 2);
            resources.ApplyResources(this.btnEditPropertyName, "btnEditPropertyName");
            this.btnEditPropertyName.Name = "btnEditPropertyName";
            this.btnEditPropertyName.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
            this.btnEditPropertyName.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // frmProperty
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.TableLayoutPanel1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmProperty";
            this.TableLayoutPanel1.ResumeLayout(false);
            this.TableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtExcelKey.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numRowIndex.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbPropertySet.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbPropertySource.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnEditPropertyName.Properties)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal DevExpress.XtraEditors.LabelControl lblPropertyName;
        internal DevExpress.XtraEditors.LabelControl lblPropertySet;
        internal DevExpress.XtraEditors.LabelControl lblSource;
        internal DevExpress.XtraEditors.LabelControl lblExcelKey;
        internal DevExpress.XtraEditors.LabelControl lblRowIndex;
        internal DevExpress.XtraEditors.TextEdit txtExcelKey;
        internal DevExpress.XtraEditors.SpinEdit numRowIndex;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbPropertySet;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbPropertySource;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
        internal DevExpress.XtraEditors.SimpleButton btnOK;
        private DevExpress.XtraEditors.ButtonEdit btnEditPropertyName;
    }
}
