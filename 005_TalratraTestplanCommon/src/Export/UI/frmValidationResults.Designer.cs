using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Export.UI
{
    public class frmValidationResults : Talratra.Settings.Forms.XtraFormExt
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
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(frmValidationResults));
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.lblHeading = new DevExpress.XtraEditors.LabelControl();
            this.btnContinue = new DevExpress.XtraEditors.SimpleButton();
            this.gridResults = new DevExpress.XtraGrid.GridControl();
            this.viewResults = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colNumber = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDescription = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colCurrentValue = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colCompareValue = new DevExpress.XtraGrid.Columns.GridColumn();
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.gridResults).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.viewResults).BeginInit();
            this.SuspendLayout();
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.Controls.Add(this.btnCancel, 2, 4);
            this.TableLayoutPanel1.Controls.Add(this.lblHeading, 1, 1);
            this.TableLayoutPanel1.Controls.Add(this.btnContinue, 1, 4);
            this.TableLayoutPanel1.Controls.Add(this.gridResults, 1, 2);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // btnCancel
            // 
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            // 
            // lblHeading
            // 
            resources.ApplyResources(this.lblHeading, "lblHeading");
            this.lblHeading.Name = "lblHeading";
            // 
            // btnContinue
            // 
            resources.ApplyResources(this.btnContinue, "btnContinue");
            this.btnContinue.Name = "btnContinue";
            // 
            // gridResults
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.gridResults, 2);
            resources.ApplyResources(this.gridResults, "gridResults");
            this.gridResults.MainView = this.viewResults;
            this.gridResults.Name = "gridResults";
            this.gridResults.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.viewResults });
            // 
            // viewResults
            // 
            this.viewResults.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] { this.colNumber, this.colDescription, this.colCurrentValue, this.colCompareValue });
            this.viewResults.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
            this.viewResults.GridControl = this.gridResults;
            this.viewResults.Name = "viewResults";
            this.viewResults.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            this.viewResults.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False;
            this.viewResults.OptionsCustomization.AllowColumnMoving = false;
            this.viewResults.OptionsCustomization.AllowColumnResizing = false;
            this.viewResults.OptionsCustomization.AllowFilter = false;
            this.viewResults.OptionsCustomization.AllowGroup = false;
            this.viewResults.OptionsCustomization.AllowSort = false;
            this.viewResults.OptionsFind.AllowFindPanel = false;
            this.viewResults.OptionsMenu.EnableColumnMenu = false;
            this.viewResults.OptionsMenu.EnableFooterMenu = false;
            this.viewResults.OptionsMenu.EnableGroupPanelMenu = false;
            this.viewResults.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.viewResults.OptionsView.ShowGroupPanel = false;
            this.viewResults.OptionsView.ShowIndicator = false;
            // 
            // colNumber
            // 
            resources.ApplyResources(this.colNumber, "colNumber");
            this.colNumber.FieldName = "Number";
            this.colNumber.Name = "colNumber";
            // 
            // colDescription
            // 
            resources.ApplyResources(this.colDescription, "colDescription");
            this.colDescription.FieldName = "Message";
            this.colDescription.Name = "colDescription";
            // 
            // colCurrentValue
            // 
            resources.ApplyResources(this.colCurrentValue, "colCurrentValue");
            this.colCurrentValue.FieldName = "CurrentValue";
            this.colCurrentValue.Name = "colCurrentValue";
            // 
            // colCompareValue
            // 
            resources.ApplyResources(this.colCompareValue, "colCompareValue");
            this.colCompareValue.FieldName = "CompareValue";
            this.colCompareValue.Name = "colCompareValue";
            // 
            // frmValidationResults
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.TableLayoutPanel1);
            this.Name = "frmValidationResults";
            this.TableLayoutPanel1.ResumeLayout(false);
            this.TableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.gridResults).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.viewResults).EndInit();
            this.ResumeLayout(false);
        }

        internal TableLayoutPanel TableLayoutPanel1;
        internal SimpleButton btnCancel;
        internal LabelControl lblHeading;
        internal SimpleButton btnContinue;
        private DevExpress.XtraGrid.GridControl gridResults;
        private DevExpress.XtraGrid.Views.Grid.GridView viewResults;
        private GridColumn colNumber;
        private GridColumn colDescription;
        private GridColumn colCurrentValue;
        private GridColumn colCompareValue;

        public frmValidationResults(SettingsHandler formSettings)
        {
            // Dieser Aufruf ist für den Designer erforderlich.
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.ExportValidation";
            base.InitializeComponent();
            InitializeComponent();

            // Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
            Icon = Resources.logo;

            btnContinue.Click += BtnContinue_Click;
            btnCancel.Click += BtnCancel_Click;

        }

        public void Init(List<ValidationResult> results)
        {
            var errors = new List<ValidationError>();
            foreach (var result in results.Where(r => !r.Valid))
            {
                errors.AddRange(result.Errors);
            }

            gridResults.DataSource = errors;
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        private void BtnContinue_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.OK;
            Close();
        }
    }
}
