/*
 * Edits a chamfer test step through two nested value controls, one for distance with length units
 * and one for angle with degree units. DisplayData remembers the step and loads both children,
 * ResetData reloads them from another step but keeps the remembered one, and SaveData resets each
 * target value before the children write into it. Child change and validation events are ignored
 * while _isLoading is set, so loading ends with one combined validation instead of one per field.
 */
using DevExpress.XtraEditors;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.TestStep.Validation;

namespace Talratra.Testplan.Common.TestStep.UI;

public partial class uctChamferCompact : ITestStepControl
{
    private TestStepChamfer _currentTestStep;
    private SettingsHandler _formSettings;
    /// <summary>
    /// Starts true so that events the children raise during Init in the constructor are ignored
    /// until the first display.
    /// </summary>
    private bool _isLoading = true;

    public event AfterDataChangedHandler AfterDataChanged;

    public event DataValidatedHandler DataValidated;

    public ValidationResult ValidationResult { get; private set; } = new ValidationResult();

    public uctChamferCompact(SettingsHandler formSettings)
    {
        InitializeComponent();
        _formSettings = formSettings;

        // Captures the designer height once, after InitializeComponent has applied the layout
        // resources.
        AutoScrollHeight = Height;

        valueDistance.AfterDataChanged += Value_DataChanged;
        valueDistance.DataValidated += Value_DataValidated;

        valueAngle.AfterDataChanged += Value_DataChanged;
        valueAngle.DataValidated += Value_DataValidated;

        valueDistance.Init(DimensionTypeInfo.GetLengthTypes(), false, Units.UnitHandler.Instance.GetUnitsByClass(Units.EnumUnitClass.Length), DeviationTypeInfo.GetListSimple(), false, _formSettings);
        valueAngle.Init(DimensionTypeInfo.GetAngleTypes(), false, Units.UnitHandler.Instance.GetUnitsByClass(Units.EnumUnitClass.Degree), DeviationTypeInfo.GetListSimple(), false, _formSettings);
    }

    public int AutoScrollHeight { get; private set; }

    #region ITestStepControl

    /// <summary>
    /// Compares the children's current input with the step passed to DisplayData, not one given to
    /// ResetData, and stops at the first difference; DisplayData must have been called first.
    /// </summary>
    public bool DataChanged
    {
        get
        {
            var result = false;
            result = result || valueDistance.Changed(_currentTestStep.Distance);
            result = result || valueAngle.Changed(_currentTestStep.Angle);

            return result;
        }
    }

    public void DisplayData(TestStepBase testStep)
    {
        _currentTestStep = testStep as TestStepChamfer;
        DisplayTestStepData(_currentTestStep);
    }

    public void ResetData(TestStepBase initialTestStep)
    {
        DisplayTestStepData(initialTestStep as TestStepChamfer);
    }

    public void SaveData(TestStepBase testStep)
    {
        var finalTestStep = testStep as TestStepChamfer;

        finalTestStep.Distance.Reset();
        this.valueDistance.SaveData(finalTestStep.Distance);

        finalTestStep.Angle.Reset();
        this.valueAngle.SaveData(finalTestStep.Angle);
    }

    #endregion

    private void DisplayTestStepData(TestStepChamfer testStep)
    {
        _isLoading = true;

        this.valueDistance.DisplayData(testStep.Distance);
        this.valueAngle.DisplayData(testStep.Angle);

        _isLoading = false;

        ValidateData();
    }

    /// <summary>
    /// The control counts as valid only when both children are valid; any invalid child is reported
    /// as a single ValueMissing error, whatever the child's own reason.
    /// </summary>
    private void ValidateData()
    {
        var isDataValid = true;
        isDataValid = isDataValid && valueDistance.ValidationResult.Valid;
        isDataValid = isDataValid && valueAngle.ValidationResult.Valid;

        if (isDataValid)
        {
            ValidationResult = new ValidationResult();
        }
        else
        {
            ValidationResult = new ValidationResult(EnumErrorMessage.ValueMissing);
        }

        if (DataValidated != null)
        {
            DataValidated();
        }
    }

    private void Value_DataValidated()
    {
        if (!_isLoading)
        {
            ValidateData();
        }
    }

    private void Value_DataChanged()
    {
        if (_isLoading)
        {
            return;
        }

        // Validation runs before AfterDataChanged so that handlers already see the updated
        // ValidationResult.
        ValidateData();

        if (AfterDataChanged != null)
        {
            AfterDataChanged();
        }
    }

    public delegate void AfterDataChangedHandler();

    public delegate void DataValidatedHandler();
}
