/*
 * Lists test steps in a window and raises DoubleClickTestStep with the step the user
 * double-clicks, leaving what happens next to the subscriber. Init replaces the list content, so
 * it can be called again to refresh the list.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using SettingsHandler = Talratra.Settings.Forms.SettingsHandler;

namespace Talratra.Testplan.Common.TestStep.UI
{
    /// <summary>
    /// Non-modal list of the existing test steps; a double click hands the step to the owner.
    /// </summary>
    public class frmTestStepSelection : XtraFormExt
    {
        public delegate void DoubleClickTestStepHandler(TestStepBase testStep);
        public event DoubleClickTestStepHandler DoubleClickTestStep;

        private readonly ListBox _testSteps = new ListBox { Dock = DockStyle.Fill, Name = "lbTestSteps" };

        public frmTestStepSelection(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.TestStepSelection";
            base.InitializeComponent();
            Text = "Test steps";
            Icon = Properties.Resources.logo;
            ClientSize = new System.Drawing.Size(320, 400);
            Controls.Add(_testSteps);
            // Each row shows the step's Number, two spaces and its ToString text, for example "12
            // " followed by that text. Every item must be a TestStepBase for this cast to succeed.
            _testSteps.Format += (s, e) => e.Value = ((TestStepBase)e.ListItem).Number + "  " + e.ListItem;
            _testSteps.DoubleClick += (s, e) =>
            {
                // A double click made while no step is selected raises nothing.
                if (_testSteps.SelectedItem is TestStepBase testStep) DoubleClickTestStep?.Invoke(testStep);
            };
        }

        public void Init(List<TestStepBase> testSteps)
        {
            _testSteps.Items.Clear();
            testSteps.ForEach(t => _testSteps.Items.Add(t));
        }
    }
}
