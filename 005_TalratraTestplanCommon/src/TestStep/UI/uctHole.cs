using System.Windows.Forms;
using Talratra.Testplan.Common.TestStep.Validation;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.TestStep.UI
{
    /// <summary>
    /// Edit control of a test step type whose values are edited in a property grid on a copy of
    /// the step; SaveData hands the copy's values to the step through its Update.
    /// </summary>
    public class uctTestStepGrid : UserControl, ITestStepControl
    {
        public delegate void AfterDataChangedHandler();
        public delegate void DataValidatedHandler();
        public event AfterDataChangedHandler AfterDataChanged;
        public event DataValidatedHandler DataValidated;

        protected readonly PropertyGrid _grid = new PropertyGrid { Dock = DockStyle.Fill, ToolbarVisible = false, HelpVisible = false };
        private TestStepBase _edited;

        public uctTestStepGrid()
        {
            Controls.Add(_grid);
            Height = 260;
            AutoScrollHeight = Height;
            _grid.PropertyValueChanged += (s, e) =>
            {
                DataChanged = true;
                Validate(_edited);
                AfterDataChanged?.Invoke();
            };
        }

        public ValidationResult ValidationResult { get; private set; } = new ValidationResult();
        public int AutoScrollHeight { get; private set; }
        public bool DataChanged { get; private set; }

        public void DisplayData(TestStepBase testStep)
        {
            DataChanged = false;
            _edited = testStep.Copy();
            _grid.SelectedObject = _edited;
            Validate(_edited);
        }

        public void ResetData(TestStepBase initialTestStep)
        {
            _edited = initialTestStep.Copy();
            _grid.SelectedObject = _edited;
            Validate(_edited);
        }

        public void SaveData(TestStepBase testStep)
        {
            testStep.Update(_edited);
        }

        /// <summary>
        /// A step whose main value is empty is reported as missing.
        /// </summary>
        protected virtual bool IsValid(TestStepBase testStep) => true;

        private void Validate(TestStepBase testStep)
        {
            ValidationResult = IsValid(testStep) ? new ValidationResult() : new ValidationResult(EnumErrorMessage.ValueMissing);
            DataValidated?.Invoke();
        }
    }

    /// <summary>
    /// Edit control of a hole test step: hole, drill and termination type, thread, fastener,
    /// drill point, centre hole and countersink values.
    /// </summary>
    public class uctHole : uctTestStepGrid
    {
        private readonly SettingsHandler _formSettings;

        public uctHole(SettingsHandler formSettings)
        {
            _formSettings = formSettings;
        }
    }

    /// <summary>
    /// Edit control of a simple hole test step: the hole text as written on the drawing.
    /// </summary>
    public class uctHoleSimple : uctTestStepGrid
    {
        protected override bool IsValid(TestStepBase testStep) => !string.IsNullOrWhiteSpace((testStep as TestStepHoleSimple)?.Value);
    }
}
