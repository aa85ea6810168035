/*
 * Dialog for defining a calculation by name, formula and result type. The caller builds it, calls
 * an Init overload to load the export type's values, shows it, and reads CalculationName, Formula
 * and ResultType after OK. Each change to the formula text rebuilds the test values from the
 * parameter names found in it, reuses TestValue objects that are already known, and shows them as
 * rows in a vertical grid. The Parse button builds an NCalc expression from the formula and those
 * test values, evaluates it, checks the result against the chosen result type, and reports the
 * outcome with a label and an icon.
 */
using DevExpress.XtraEditors;
using DevExpress.XtraVerticalGrid;
using DevExpress.XtraVerticalGrid.Events;
using NCalc;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common;
using Talratra.Testplan.Common.Calculations;
using Talratra.Testplan.Common.Calculations.Settings;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.Calculations.UI
{
    public class frmCalculation : XtraFormExt
    {
        /// <summary>
        /// Set by Init and read by UpdateTestValues to resolve parameter names that have no
        /// TestValue yet.
        /// </summary>
        private ExportTypeInfo _exportTypeInfo;
        /// <summary>
        /// TestValues used by the current formula. UpdateTestValues replaces the whole list on
        /// every formula change, and BtnParse_Click hands it to the solver.
        /// </summary>
        private List<TestValue> _testValues = new List<TestValue>();

        public frmCalculation(SettingsHandler formSettings) : base()
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.Calculation";

            // The base form's components are built first. This form's own InitializeComponent must
            // run before any line below, because those lines use the controls it creates.
            base.InitializeComponent();
            InitializeComponent();

            Icon = Resources.logo;
            cmbResultType.Properties.Items.Clear();
            cmbResultType.Properties.Items.AddRange(ResultTypeInfo.List.ToArray());
            // Selecting the first entry gives ResultType and the Parse check a selected item to
            // cast before any Init call.
            cmbResultType.SelectedIndex = 0;

            lbFunctions.Items.AddRange(FunctionInfo.GetList().ToArray());

            // A cell edit reaches its TestValue only through the row's Save call in
            // Grid_ValueChanged.
            gridTestValues.CellValueChanged += Grid_ValueChanged;

            txtName.TextChanged += TxtName_TextChanged;
            txtFormula.TextChanged += TxtFormula_TextChanged;

            lbValues.CustomItemDisplayText += LbValues_CustomItemDisplayText;
            lbValues.MouseDoubleClick += LbValues_MouseDoubleClick;
            lbFunctions.MouseDoubleClick += LbFunctions_MouseDoubleClick;

            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
            btnParse.Click += BtnParse_Click;
        }

        /// <summary>
        /// Shows each export value as its display name followed by the short name that formulas
        /// refer to.
        /// </summary>
        private void LbValues_CustomItemDisplayText(object sender, CustomItemDisplayTextEventArgs e)
        {
            ExportValueBase exportValue = e.Value as ExportValueBase;
            e.DisplayText = exportValue.DisplayName + " " + exportValue.CalculationShortName;

        }

        public void Init(ExportTypeInfo exportTypeInfo)
        {
            _exportTypeInfo = exportTypeInfo;
            lbValues.Items.Clear();
            // Only values that are not calculations are offered for insertion.
            exportTypeInfo.Values.Where(v => v.ValueType != EnumExportValueType.Calculation).ToList().ForEach(v => lbValues.Items.Add(v));
        }

        /// <summary>
        /// Loads an existing definition. Init(ExportType) must run before the formula text is set,
        /// because setting the text fires TxtFormula_TextChanged, whose UpdateTestValues reads
        /// _exportTypeInfo.
        /// </summary>
        public void Init(Talratra.Testplan.Common.Calculations.Settings.CalculationDefinition calculation)
        {
            Init(calculation.ExportType);

            txtName.Text = calculation.Name;
            txtFormula.Text = calculation.Formula;
            // GetByType maps the stored enum back to the matching combo item.
            cmbResultType.SelectedItem = ResultTypeInfo.GetByType(calculation.ResultType);
        }

        #region Properties
        public string CalculationName
        {
            get
            {
                return txtName.Text;
            }
        }
        public string Formula
        {
            get
            {
                return txtFormula.Text;
            }
        }

        public EnumResultType ResultType
        {
            get
            {
                // Reads the combo's selected ResultTypeInfo. The constructor selects index 0 so
                // that an item exists.
                return (cmbResultType.SelectedItem as ResultTypeInfo).ResultType;
            }
        }

        #endregion

        #region Events
        /// <summary>
        /// Rows are TestValueEditorRow objects built in UpdateTestValues. Each cell edit calls that
        /// row's Save.
        /// </summary>
        private void Grid_ValueChanged(object sender, CellValueChangedEventArgs e)
        {
            (e.Row as TestValueEditorRow).Save();
        }

        private void TxtName_TextChanged(object sender, EventArgs e)
        {
            UpdateButtonStatus();
        }

        private void TxtFormula_TextChanged(object sender, EventArgs e)
        {
            UpdateButtonStatus();
            // Every keystroke in the formula rebuilds the test-value rows and resets the status
            // label.
            UpdateTestValues();
        }

        private void LbValues_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            // IndexFromPoint gives a negative index when no item is under the pointer. The second
            // check rejects an index past the last item.
            int index = lbValues.IndexFromPoint(e.Location);
            if (index < 0)
                return;

            if (index > lbValues.Items.Count - 1)
                return;

            // Puts the short name on the clipboard and pastes it at the caret, so it replaces any
            // selected text. The user's clipboard contents are overwritten.
            Clipboard.SetDataObject((lbValues.GetItem(index) as ExportValueBase).CalculationShortName);
            txtFormula.Paste();
        }

        private void LbFunctions_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            int index = lbFunctions.IndexFromPoint(e.Location);
            if (index < 0)
                return;

            if (index > lbFunctions.Items.Count - 1)
                return;

            // Inserts the function's placeholder text the same way as a value's short name.
            Clipboard.SetDataObject((lbFunctions.GetItem(index) as FunctionInfo).Placeholder);
            txtFormula.Paste();
        }

        private void BtnOK_Click(object sender, EventArgs e)
        {
            // The caller reads the name, formula and result type after an OK result.
            DialogResult = DialogResult.OK;
            Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            // The designer also gives btnCancel a Cancel DialogResult.
            DialogResult = DialogResult.Cancel;
            Close();
        }

        private void BtnParse_Click(object sender, EventArgs e)
        {
            try
            {
                // The test values are passed so the formula's parameters resolve to the values
                // entered in the grid.
                Expression exp = CalculationSolver.CreateExpression(txtFormula.Text, _testValues);
                // Syntax errors are reported here, before any evaluation is tried.
                if (exp.HasErrors())
                {
                    lblTestResult.Text = Resources.Notification_FormulaError + " " + exp.Error;
                    pibState.Image = Resources.exclamation_circle_16;
                    return;
                }

                object val = exp.Evaluate();
                // A formula that evaluates but yields the wrong kind of value for the selected
                // result type counts as a failure.
                if (!CalculationSolver.CheckResultType((cmbResultType.SelectedItem as ResultTypeInfo).ResultType, val))
                {
                    lblTestResult.Text = Resources.Notification_TypeMissmatch;
                    pibState.Image = Resources.exclamation_circle_16;
                    return;
                }

                // The {VALUE} placeholder in the resource text is replaced by the evaluated
                // result.
                lblTestResult.Text = Resources.Notification_FormulaValid.Replace("{VALUE}", val.ToString());
                pibState.Image = Resources.tick;
            }
            catch (Exception ex)
            {
                // Exceptions from creating or evaluating the expression are shown as formula
                // errors and do not leave the click handler.
                lblTestResult.Text = Resources.Notification_FormulaError + " " + ex.Message;
                pibState.Image = Resources.exclamation_circle_16;
            }
        }

        #endregion

        #region Methods
        private void UpdateButtonStatus()
        {
            // OK is enabled only when both fields hold text. For example, a name with an empty
            // formula keeps OK disabled.
            btnOK.Enabled = txtFormula.Text.Length > 0 && txtName.Text.Length > 0;
        }
        private void UpdateTestValues()
        {
            // Resets the status first, so an unknown name found below can overwrite it. The
            // formula is not evaluated here.
            lblTestResult.Text = "Formula is valid.";
            pibState.Image = Resources.tick;

            List<string> names = CalculationSolver.GetParametersFromFormula(txtFormula.Text);

            List<TestValue> usedTestValues = new List<TestValue>();
            foreach (string name in names) 
            {
                // A name that repeats, even with different case such as "x" and "X", maps to the
                // single TestValue already taken for this pass.
                TestValue tv = usedTestValues.FirstOrDefault(t => string.Equals(t.ExportValue.CalculationShortName, name, StringComparison.OrdinalIgnoreCase));
                if (tv == null)
                {
                    // Reuses a TestValue from the previous list, so a value already entered for
                    // this name is kept.
                    tv = _testValues.FirstOrDefault(t => string.Equals(t.ExportValue.CalculationShortName, name, StringComparison.OrdinalIgnoreCase));
                    if (tv != null)
                    {
                        usedTestValues.Add(tv);
                        continue;
                    }

                    // Matching ignores case, like the lookups above.
                    ExportValueBase ev = _exportTypeInfo.Values.FirstOrDefault(v => string.Equals(v.CalculationShortName, name, StringComparison.OrdinalIgnoreCase));
                    if (ev == null)
                    {
                        lblTestResult.Text = Resources.Notifcation_InvalidValues;
                        pibState.Image = Resources.exclamation_circle_16;
                        // An unknown name marks the formula as invalid. The loop goes on so the
                        // remaining names still get rows.
                        continue;
                    }

                    tv = new TestValue(ev);
                    usedTestValues.Add(tv);
                }
            }

            // Names no longer in the formula drop out here, together with their entered test
            // values.
            _testValues = usedTestValues;
            gridTestValues.Rows.Clear();
            usedTestValues.ForEach(tv => gridTestValues.Rows.Add(new TestValueEditorRow(tv, gridTestValues)));
        }
        #endregion
        #region "Windows Form Designer generierter Code"

        /// <summary>Bereinigen Sie alle verwendeten Ressourcen.</summary>
        /// <param name="disposing">True, wenn verwaltete Ressourcen gelöscht werden sollen; andernfalls False.</param>
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            // components is disposed only when it was created and disposing is true.
            if (disposing && components != null)
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        // HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
        // Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        // Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(frmCalculation));
            btnCancel = new SimpleButton();
            btnOK = new SimpleButton();
            lblName = new LabelControl();
            lblResultType = new LabelControl();
            lblFormula = new LabelControl();
            txtName = new TextEdit();
            cmbResultType = new ComboBoxEdit();
            txtFormula = new TextEdit();
            TableLayoutPanel2 = new TableLayoutPanel();
            lblValues = new LabelControl();
            lbValues = new ListBoxControl();
            lblFunctions = new LabelControl();
            lbFunctions = new ListBoxControl();
            lblTestValues = new LabelControl();
            gridTestValues = new VGridControl();
            pibState = new PictureEdit();
            btnParse = new SimpleButton();
            lblTestResult = new LabelControl();
            TableLayoutPanel1 = new TableLayoutPanel();
            ((System.ComponentModel.ISupportInitialize)txtName.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cmbResultType.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtFormula.Properties).BeginInit();
            TableLayoutPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)lbValues).BeginInit();
            ((System.ComponentModel.ISupportInitialize)lbFunctions).BeginInit();
            ((System.ComponentModel.ISupportInitialize)gridTestValues).BeginInit();
            ((System.ComponentModel.ISupportInitialize)pibState.Properties).BeginInit();
            TableLayoutPanel1.SuspendLayout();
            SuspendLayout();
            // 
            // btnCancel
            // 
            resources.ApplyResources(btnCancel, "btnCancel");
            btnCancel.DialogResult = DialogResult.Cancel;
            TableLayoutPanel1.SetColumnSpan(btnCancel, 2);
            btnCancel.Name = "btnCancel";
            // 
            // btnOK
            // 
            resources.ApplyResources(btnOK, "btnOK");
            btnOK.Name = "btnOK";
            // 
            // lblName
            // 
            resources.ApplyResources(lblName, "lblName");
            TableLayoutPanel1.SetColumnSpan(lblName, 3);
            lblName.Name = "lblName";
            // 
            // lblResultType
            // 
            resources.ApplyResources(lblResultType, "lblResultType");
            TableLayoutPanel1.SetColumnSpan(lblResultType, 3);
            lblResultType.Name = "lblResultType";
            // 
            // lblFormula
            // 
            resources.ApplyResources(lblFormula, "lblFormula");
            TableLayoutPanel1.SetColumnSpan(lblFormula, 3);
            lblFormula.Name = "lblFormula";
            // 
            // txtName
            // 
            resources.ApplyResources(txtName, "txtName");
            TableLayoutPanel1.SetColumnSpan(txtName, 3);
            txtName.Name = "txtName";
            // 
            // cmbResultType
            // 
            resources.ApplyResources(cmbResultType, "cmbResultType");
            TableLayoutPanel1.SetColumnSpan(cmbResultType, 3);
            cmbResultType.Name = "cmbResultType";
            cmbResultType.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton((DevExpress.XtraEditors.Controls.ButtonPredefines)resources.GetObject("cmbResultType.Properties.Buttons")) });
            cmbResultType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // txtFormula
            // 
            resources.ApplyResources(txtFormula, "txtFormula");
            TableLayoutPanel1.SetColumnSpan(txtFormula, 5);
            txtFormula.Name = "txtFormula";
            // 
            // TableLayoutPanel2
            // 
            resources.ApplyResources(TableLayoutPanel2, "TableLayoutPanel2");
            TableLayoutPanel1.SetColumnSpan(TableLayoutPanel2, 6);
            TableLayoutPanel2.Controls.Add(lblValues, 0, 0);
            TableLayoutPanel2.Controls.Add(lbValues, 0, 1);
            TableLayoutPanel2.Controls.Add(lblFunctions, 1, 0);
            TableLayoutPanel2.Controls.Add(lbFunctions, 1, 1);
            TableLayoutPanel2.Controls.Add(lblTestValues, 2, 0);
            TableLayoutPanel2.Controls.Add(gridTestValues, 2, 1);
            TableLayoutPanel2.Name = "TableLayoutPanel2";
            // 
            // lblValues
            // 
            resources.ApplyResources(lblValues, "lblValues");
            lblValues.Name = "lblValues";
            // 
            // lbValues
            // 
            resources.ApplyResources(lbValues, "lbValues");
            lbValues.Name = "lbValues";
            // 
            // lblFunctions
            // 
            resources.ApplyResources(lblFunctions, "lblFunctions");
            lblFunctions.Name = "lblFunctions";
            // 
            // lbFunctions
            // 
            resources.ApplyResources(lbFunctions, "lbFunctions");
            lbFunctions.Name = "lbFunctions";
            // 
            // lblTestValues
            // 
            resources.ApplyResources(lblTestValues, "lblTestValues");
            lblTestValues.Name = "lblTestValues";
            // 
            // gridTestValues
            // 
            resources.ApplyResources(gridTestValues, "gridTestValues");
            gridTestValues.Cursor = Cursors.Default;
            gridTestValues.Name = "gridTestValues";
            gridTestValues.OptionsView.AutoScaleBands = true;
            // 
            // pibState
            // 
            resources.ApplyResources(pibState, "pibState");
            pibState.EditValue = Resources.tick;
            pibState.Name = "pibState";
            pibState.Properties.Appearance.BackColor = System.Drawing.SystemColors.Control;
            pibState.Properties.Appearance.Options.UseBackColor = true;
            pibState.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            // 
            // btnParse
            // 
            resources.ApplyResources(btnParse, "btnParse");
            btnParse.ImageOptions.Image = Resources.compile_16;
            btnParse.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            btnParse.Name = "btnParse";
            // 
            // lblTestResult
            // 
            resources.ApplyResources(lblTestResult, "lblTestResult");
            TableLayoutPanel1.SetColumnSpan(lblTestResult, 4);
            lblTestResult.Name = "lblTestResult";
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1");
            TableLayoutPanel1.Controls.Add(btnCancel, 5, 11);
            TableLayoutPanel1.Controls.Add(btnOK, 4, 11);
            TableLayoutPanel1.Controls.Add(lblName, 1, 1);
            TableLayoutPanel1.Controls.Add(lblResultType, 1, 3);
            TableLayoutPanel1.Controls.Add(lblFormula, 1, 5);
            TableLayoutPanel1.Controls.Add(txtName, 1, 2);
            TableLayoutPanel1.Controls.Add(cmbResultType, 1, 4);
            TableLayoutPanel1.Controls.Add(txtFormula, 1, 6);
            TableLayoutPanel1.Controls.Add(TableLayoutPanel2, 1, 9);
            TableLayoutPanel1.Controls.Add(pibState, 1, 7);
            TableLayoutPanel1.Controls.Add(btnParse, 6, 6);
            TableLayoutPanel1.Controls.Add(lblTestResult, 2, 7);
            TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // frmCalculation
            // 
            resources.ApplyResources(this, "$this");
            AutoScaleMode = AutoScaleMode.Font;
            Controls.Add(TableLayoutPanel1);
            Name = "frmCalculation";
            ((System.ComponentModel.ISupportInitialize)txtName.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)cmbResultType.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtFormula.Properties).EndInit();
            TableLayoutPanel2.ResumeLayout(false);
            TableLayoutPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)lbValues).EndInit();
            ((System.ComponentModel.ISupportInitialize)lbFunctions).EndInit();
            ((System.ComponentModel.ISupportInitialize)gridTestValues).EndInit();
            ((System.ComponentModel.ISupportInitialize)pibState.Properties).EndInit();
            TableLayoutPanel1.ResumeLayout(false);
            TableLayoutPanel1.PerformLayout();
            ResumeLayout(false);
        }

        internal SimpleButton btnCancel;
        internal SimpleButton btnOK;
        internal LabelControl lblName;
        internal LabelControl lblResultType;
        internal LabelControl lblFormula;
        internal TextEdit txtName;
        internal ComboBoxEdit cmbResultType;
        internal TextEdit txtFormula;
        internal TableLayoutPanel TableLayoutPanel2;
        internal LabelControl lblValues;
        internal ListBoxControl lbValues;
        internal LabelControl lblFunctions;
        internal ListBoxControl lbFunctions;
        internal LabelControl lblTestValues;
        /// <summary>
        /// One row per TestValue in use, rebuilt on each formula change.
        /// </summary>
        internal VGridControl gridTestValues;
        /// <summary>
        /// Shows a tick or an exclamation icon to report the formula's state.
        /// </summary>
        internal PictureEdit pibState;
        internal SimpleButton btnParse;
        internal LabelControl lblTestResult;
        private System.ComponentModel.IContainer components;
        internal TableLayoutPanel TableLayoutPanel1;
        #endregion
    }

    /// <summary>
    /// Wraps an IEnumTypeInfo so that a list shows it as "Id - DisplayName". For example, Id 3 with
    /// display name "Voltage" shows as "3 - Voltage".
    /// </summary>
    public class ListValueWrapper
    {
        public ListValueWrapper(IEnumTypeInfo ListValue)
        {
            Value = ListValue;
        }
        public IEnumTypeInfo Value { get; }
        public override string ToString()
        {
            return Value.Id.ToString() + " - " + Value.DisplayName;
        }
    }
}
