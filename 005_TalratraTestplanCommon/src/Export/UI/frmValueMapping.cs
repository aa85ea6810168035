/*
 * Runs a modal dialog that maps one export source value, either free text or a value list, to a
 * predefined target value. After construction, the caller runs Init to fill the target combo and
 * show the source, shows the dialog, and on OK reads SourceValueText and TargetValue back. The
 * combo's first entry is a "not mapped" placeholder, and TargetValue turns it into null. OK and
 * Cancel set DialogResult and close the form.
 */
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.JALNENOR;
using Talratra.Testplan.Common.Export.Settings.JALNENOR;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Linq;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Export.UI
{
    public class frmValueMapping : XtraFormExt
    {
        /// <summary>
        /// The Click handlers are attached only after InitializeComponent, because the buttons are
        /// created there and are null before it runs.
        /// </summary>
        public frmValueMapping(Forms.Settings.SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.ValueMapping";
            base.InitializeComponent();
            InitializeComponent();
            Icon = Properties.Resources.logo;

            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
        }

        /// <summary>
        /// Init appends to the combo's item list without clearing it, so it is meant to run once
        /// per dialog. The placeholder always sits at index 0, and the available values follow from
        /// index 1 on.
        /// </summary>
        public void Init(ValueMappingDefinition mapping, List<JALNENORPredefinedValue> availableValues)
        {
            cmbColumn.Properties.Items.Add(Properties.Resources.Export_ValueNotMapped);
            cmbColumn.Properties.Items.AddRange(availableValues.ToArray());

            if (mapping.IsTextMapping)
            {
                txtExportValue.Text = mapping.SourceValueText;             
            }
            else
            {
                // For a list mapping, only the list's display name is shown, and the field is made
                // read-only on the next line, so SourceValueText then returns that name.
                txtExportValue.Text = mapping.SourceValueList.DisplayName;
            }
            txtExportValue.ReadOnly = !mapping.IsTextMapping;

            // A target that is null, or not found in availableValues by Contains, falls back to
            // the placeholder. The dialog then opens as "not mapped" instead of with no selection.
            if ((mapping.TargetValue == null) || (!availableValues.Contains(mapping.TargetValue))) { 
                cmbColumn.SelectedIndex = 0;
            }
            else
            {
                cmbColumn.SelectedItem = mapping.TargetValue;
            }
        }

        public string SourceValueText
        {
            get
            {
                return txtExportValue.Text;
            }
        }

        /// <summary>
        /// Index 0 is the placeholder string, not a JALNENORPredefinedValue, so it is turned into
        /// null here before the cast below could fail on it.
        /// </summary>
        public JALNENORPredefinedValue TargetValue
        {
            get
            {
               if (cmbColumn.SelectedIndex == 0)
                {
                    return null;
                }
                else
                {
                    return (JALNENORPredefinedValue)cmbColumn.SelectedItem;
                }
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

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal DevExpress.XtraEditors.LabelControl lblExportValue;
        internal DevExpress.XtraEditors.LabelControl lblColumn;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbColumn;
        internal DevExpress.XtraEditors.TextEdit txtExportValue;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
        internal DevExpress.XtraEditors.SimpleButton btnOK;

        //Erforderlich für den Windows Form-Designer
        private System.ComponentModel.IContainer components;

        //HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
        //Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        //Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(frmValueMapping));
            TableLayoutPanel1 = new TableLayoutPanel();
            lblExportValue = new DevExpress.XtraEditors.LabelControl();
            lblColumn = new DevExpress.XtraEditors.LabelControl();
            cmbColumn = new DevExpress.XtraEditors.ComboBoxEdit();
            txtExportValue = new DevExpress.XtraEditors.TextEdit();
            btnCancel = new DevExpress.XtraEditors.SimpleButton();
            btnOK = new DevExpress.XtraEditors.SimpleButton();
            TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)cmbColumn.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtExportValue.Properties).BeginInit();
            SuspendLayout();
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1");
            TableLayoutPanel1.Controls.Add(lblExportValue, 1, 1);
            TableLayoutPanel1.Controls.Add(lblColumn, 1, 3);
            TableLayoutPanel1.Controls.Add(cmbColumn, 1, 4);
            TableLayoutPanel1.Controls.Add(txtExportValue, 1, 2);
            TableLayoutPanel1.Controls.Add(btnCancel, 2, 6);
            TableLayoutPanel1.Controls.Add(btnOK, 1, 6);
            TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // lblExportValue
            // 
            resources.ApplyResources(lblExportValue, "lblExportValue");
            lblExportValue.Name = "lblExportValue";
            // 
            // lblColumn
            // 
            resources.ApplyResources(lblColumn, "lblColumn");
            lblColumn.Name = "lblColumn";
            // 
            // cmbColumn
            // 
            TableLayoutPanel1.SetColumnSpan(cmbColumn, 2);
            resources.ApplyResources(cmbColumn, "cmbColumn");
            cmbColumn.Name = "cmbColumn";
            cmbColumn.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbColumn.Properties.Buttons")))) });
            cmbColumn.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // txtExportValue
            // 
            TableLayoutPanel1.SetColumnSpan(txtExportValue, 2);
            resources.ApplyResources(txtExportValue, "txtExportValue");
            txtExportValue.Name = "txtExportValue";
            txtExportValue.Properties.ReadOnly = true;
            // 
            // btnCancel
            // 
            btnCancel.DialogResult = DialogResult.Cancel;
            resources.ApplyResources(btnCancel, "btnCancel");
            btnCancel.Name = "btnCancel";
            // 
            // btnOK
            // 
            resources.ApplyResources(btnOK, "btnOK");
            btnOK.Name = "btnOK";
            // 
            // frmValueMapping
            // 
            resources.ApplyResources(this, "$this");
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            Controls.Add(TableLayoutPanel1);
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "frmValueMapping";
            TableLayoutPanel1.ResumeLayout(false);
            TableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)cmbColumn.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtExportValue.Properties).EndInit();
            ResumeLayout(false);
        }
    }
}
