using DevExpress.XtraEditors;
using Talratra.Testplan.Common.Export.Settings;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.Export.UI
{
    public class frmMapping : Talratra.Settings.Forms.XtraFormExt
    {

        // Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            if (disposing && components is object)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        // Wird vom Windows Form-Designer benötigt.
        private System.ComponentModel.IContainer components;

        // Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
        // Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        // Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(frmMapping));
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.lblExportValue = new DevExpress.XtraEditors.LabelControl();
            this.lblColumn = new DevExpress.XtraEditors.LabelControl();
            this.cmbColumn = new DevExpress.XtraEditors.ComboBoxEdit();
            this.txtExportValue = new DevExpress.XtraEditors.TextEdit();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.cmbColumn.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtExportValue.Properties).BeginInit();
            this.SuspendLayout();
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.Controls.Add(this.lblExportValue, 1, 1);
            this.TableLayoutPanel1.Controls.Add(this.lblColumn, 1, 3);
            this.TableLayoutPanel1.Controls.Add(this.cmbColumn, 1, 4);
            this.TableLayoutPanel1.Controls.Add(this.txtExportValue, 1, 2);
            this.TableLayoutPanel1.Controls.Add(this.btnCancel, 2, 6);
            this.TableLayoutPanel1.Controls.Add(this.btnOK, 1, 6);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // lblExportValue
            // 
            resources.ApplyResources(this.lblExportValue, "lblExportValue");
            this.lblExportValue.Name = "lblExportValue";
            // 
            // lblColumn
            // 
            resources.ApplyResources(this.lblColumn, "lblColumn");
            this.lblColumn.Name = "lblColumn";
            // 
            // cmbColumn
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.cmbColumn, 2);
            resources.ApplyResources(this.cmbColumn, "cmbColumn");
            this.cmbColumn.Name = "cmbColumn";
            this.cmbColumn.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbColumn.Properties.Buttons"))) });
            this.cmbColumn.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // txtExportValue
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.txtExportValue, 2);
            resources.ApplyResources(this.txtExportValue, "txtExportValue");
            this.txtExportValue.Name = "txtExportValue";
            this.txtExportValue.Properties.ReadOnly = true;
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            // 
            // frmMapping
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.TableLayoutPanel1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmMapping";
            this.TableLayoutPanel1.ResumeLayout(false);
            this.TableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.cmbColumn.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtExportValue.Properties).EndInit();
            this.ResumeLayout(false);
        }

        internal TableLayoutPanel TableLayoutPanel1;
        internal LabelControl lblExportValue;
        internal LabelControl lblColumn;
        internal ComboBoxEdit cmbColumn;
        internal TextEdit txtExportValue;
        internal SimpleButton btnCancel;
        internal SimpleButton btnOK;

        public frmMapping(SettingsHandler formSettings)
        {
            // Dieser Aufruf ist für den Designer erforderlich.
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.Mapping";
            base.InitializeComponent();
            InitializeComponent();

            // Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
            Icon = Resources.logo;

            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
        }

        public void Init(MappingDefinition mappingDefinition, List<ColumnDefinition> availableColumns)
        {
            cmbColumn.Properties.Items.Add(Resources.Export_ValueNotMapped);
            cmbColumn.Properties.Items.AddRange(availableColumns);

            txtExportValue.Text = mappingDefinition.Value.DisplayName;

            if(mappingDefinition.Column == null || !availableColumns.Contains(mappingDefinition.Column))
            {
                cmbColumn.SelectedIndex = 0;
            }
            else
            {
                cmbColumn.SelectedItem = mappingDefinition.Column;
            }

        }

        public ColumnDefinition ColumnDefintion
        {
            get
            {
                if(cmbColumn.SelectedIndex == 0)
                {
                    return null;
                }

                return (ColumnDefinition)cmbColumn.SelectedItem;
            }
        }

        private void BtnOK_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.OK;
            Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

    }
}
