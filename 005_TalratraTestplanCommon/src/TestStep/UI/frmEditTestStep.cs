/*
 * Hosts one test step editor control in a dialog: the constructor wires the control's save, cancel
 * and reset events to handlers that either close the dialog with a result or reload the editor.
 * DisplayData stores the step that reset restores, so it must run before a reset arrives, and it
 * sizes the dialog from the editor panel's scroll height. When the settings turn the auto-number
 * message off, that table row is collapsed and its control hidden.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Talratra.Testplan.Common.TestStep.UI;
using Talratra.Testplan.Common.TestplanTypes;


using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using DevExpress.XtraEditors;
using Talratra.Settings.Forms;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.TestStep.UI
{
    /// <summary>
    /// Dialog for create/edit test steps
    /// </summary>
    public partial class frmEditTestStep : XtraFormExt
    {
        private TestStepEditSettings _dialogSettings;
        private int _sizeDelta;
        private TestStepBase _initialTestStep;

        /// <summary>
        /// Initializes a new instance of type frmEditTestStep
        /// </summary>
        /// <param name="dialogSettings">Dialog settings</param>
        public frmEditTestStep(TestStepEditSettings dialogSettings, SettingsHandler formSettings)
        {
            // The handler and window name are assigned ahead of both InitializeComponent calls, so
            // they are already in place while the base form and the designer controls are set up.
            this._formSettingsHandler = formSettings;
            this.WINDOWNAME = "Testplan.EditTestStep";
            base.InitializeComponent();
            InitializeComponent();
            this.Icon = Resources.logo;

            this._dialogSettings = dialogSettings;
            this.uctTestStep.Init(dialogSettings, formSettings);

            this.uctTestStep.TestStepSaved += new uctTestStep.TestStepSavedHandler(this.TestStep_Saved);
            this.uctTestStep.ActionCanceled += new uctTestStep.ActionCanceledHandler(this.TestStep_Canceled);
            this.uctTestStep.TestStepReset+=new uctTestStep.TestStepResetHandler(TestStep_Reset);

            // Row 1 holds chkAutoNumber, and HideRow returns the row's former height, which is
            // added to _sizeDelta. The check box is still set afterwards even when hidden, so
            // MultiSelectAutoNumber reports the configured value.
            if (!_dialogSettings.DisplayAutoNumberMessage)
            {
                this._sizeDelta += this.HideRow(1);
            }
            this.chkAutoNumber.Checked = _dialogSettings.MultiSelectAutoNumberActive;
        }

        /// <summary>
        /// Gets a value indicating whether the dialog was called for inserting a new test step
        /// </summary>
        public bool Inserted { get; private set; }

        /// <summary>
        /// Gets if multi select auto number is active
        /// </summary>
        public bool MultiSelectAutoNumber => this.chkAutoNumber.Checked;


        /// <summary>
        /// Loads the data from given test step to UI controls to display
        /// </summary>
        /// <param name="testStep">Test step</param>
        /// <param name="initialTestStep">Initial test step</param>
        /// <param name="isNewTestStep">Determines if new test step</param>
        public void DisplayData(TestStepBase testStep, TestStepBase initialTestStep, bool isNewTestStep, INumberValidator numberValidator, List<TestStepBase> existingTestSteps, SymbolDefinition defaultSymbolType, List<SymbolDefinition> symbolStyles)
        {
            // Appends the step type, giving each type its own window name, e.g.
            // Testplan.EditTestStep.Chamfer for a chamfer step.
            this.WINDOWNAME = this.WINDOWNAME + "." + testStep.TestStepType.ToString();
            this._initialTestStep = initialTestStep;
            this.uctTestStep.DisplayData(testStep, isNewTestStep, numberValidator, existingTestSteps, defaultSymbolType, symbolStyles);

            // Height is the panel's minimum scroll height plus fixed offsets, with 38 more while
            // the auto-number row is shown: a height of 400 gives 552 with the message and 514
            // without. MinimumSize then keeps the dialog from shrinking below that height.
            if (_dialogSettings.DisplayAutoNumberMessage)
            {
                this.Height = this.uctTestStep.panMain.AutoScrollMinSize.Height + 60 + 54 + 38;
            }
            else
            {
                this.Height = this.uctTestStep.panMain.AutoScrollMinSize.Height + 60 + 54;
            }

            this.MinimumSize = new Size(0, Height);
        }

        private void TestStep_Reset()
        {
            // Reloads the editor from the step captured by DisplayData; before DisplayData has
            // run, the field is null.
            this.uctTestStep.ResetData(this._initialTestStep);
        }

        private void TestStep_Canceled()
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        private void TestStep_Saved(TestStepBase testStep, bool inserted)
        {
            this.Inserted = inserted;
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        /// <summary>
        /// Zeroes the row height and hides each control found in its columns, returning the old
        /// height truncated to int, e.g. 38.6 becomes 38.
        /// </summary>
        private int HideRow(int rowIndex)
        {
            RowStyle style = this.tlpMain.RowStyles[rowIndex];
            int height = (int)style.Height;
            style.Height = 0f;
            for (int i = 0; i < this.tlpMain.ColumnCount; i++)
            {
                this.HideControl(i, rowIndex);
            }
            return height;
        }

        private void HideControl(int columnIndex, int rowIndex)
        {
            Control control = this.tlpMain.GetControlFromPosition(columnIndex, rowIndex);
            if (control != null)
            {
                control.Visible = false;
            }
        }
    }
}
