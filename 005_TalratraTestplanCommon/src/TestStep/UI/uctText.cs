using Talratra.Testplan.Common.TestStep.Validation;
using System;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.TestStep.UI
{
  /// <summary>
  /// User Control for string wit similae behaviour than Text Boxes in the Windows.Forms namespace
  /// </summary>
  public partial class uctText : UserControl, ITestStepControl
  {
    /// <summary>
    /// Flag for issues with data being written
    /// </summary>
    private bool _isErrorActive;

    /// <summary>
    /// Data even after the state which reflects whether some data was changed
    /// </summary>
    public event AfterDataChangedHandler AfterDataChanged;
    /// <summary>
    /// Handler for the AfterDataChanged event
    /// </summary>
    public delegate void AfterDataChangedHandler();

    /// <summary>
    /// Data event after the validation stage which reflects whether the selected data was changed
    /// </summary>
    /// <remarks>Originally was made where the AfterDataChanged event was called before data populated in the data class</remarks>
    public event DataValidatedHandler DataValidated;
    /// <summary>
    /// Handler for the DataValidated event
    /// </summary>
    public delegate void DataValidatedHandler();

    /// <summary>
    /// Displayed TestStep
    /// </summary>
    private TestStepText _testStep;

    /// <summary>
    /// Flag for whether the current state is the data being loaded or saved
    /// </summary>
    private bool _isLoading = true;
    /// <summary>
    /// Result of validation
    /// </summary>
    public ValidationResult ValidationResult { get; private set; } = new ValidationResult();

    /// <summary>
    /// Initialise data and event hooks
    /// </summary>
    public uctText ()
    {
      InitializeComponent();
      // This keeps the height set by InitializeComponent, before any later resizing.
      AutoScrollHeight = Height;
      txtText.TextChanged += Text_TextChanged;
      txtText.SizeChanged += Text_SizeChanged;
    }

    /// <summary>
    /// Height of control used for AutoSize of this control
    /// </summary>
    public int AutoScrollHeight { get; private set; }

    /// <summary>
    /// Flag to signal whether the user made any changes to the content
    /// </summary>
    public bool DataChanged
    {
      get
      {
        // This compares against the step last passed to DisplayData, so DisplayData must run
        // first. ResetData does not change that reference.
        return txtText.Text != _testStep.Text;
      }
    }

    /// <summary>
    /// Method which initialises a control for display on the ui
    /// </summary>
    /// <param name="testStep">TestStep to initialise the control to display</param>
    public void DisplayData(TestStepBase testStep)
    {
      _testStep = testStep as TestStepText;
      DisplayTestStepData(_testStep);
    }

    /// <summary>
    /// This shows the initial step's text but keeps the step from DisplayData as the basis for
    /// DataChanged.
    /// </summary>
    public void ResetData(TestStepBase initialTestStep)
    {
      DisplayTestStepData(initialTestStep as TestStepText);
    }

    public void SaveData(TestStepBase testStep)
    {
      (testStep as TestStepText).Text = txtText.Text;
    }

    /// <summary>
    /// Initialise data in the control
    /// </summary>
    /// <param name="testStep">TestStep whose data is displayed</param>
    private void DisplayTestStepData(TestStepText testStep)
    {
      // The flag keeps the text assignment from raising AfterDataChanged and from validating
      // mid-load; validation then runs once below, after the flag is cleared.
      _isLoading = true;
      txtText.Text = testStep.Text;
      _isLoading = false;
      ValidateData();
    }

    /// <summary>
    /// Validate the data presented in the controls and display errors to the user if required
    /// </summary>
    private void ValidateData()
    {
      // While loading, the previous ValidationResult stays in place and no event is raised.
      if (_isLoading)
      {
        return;
      }
      else
      {
        // Text made only of whitespace counts as empty and is flagged.
        if (string.IsNullOrWhiteSpace(txtText.Text))
        {
          ValidationResult = new ValidationResult(ErrorCode.EC_123_GenericError);
        }
        else
        {
          ValidationResult = new ValidationResult();
        }
      }

      _isErrorActive = !ValidationResult.Valid;

      DisplayErrorNotifier();

      // This is raised after ValidationResult and the icon are updated, so handlers read the new
      // result.
      if (DataValidated != null)
      {
        DataValidated();
      }
    }

    /// <summary>
    /// Display to the user if the data shown is valid or not
    /// </summary>
    private void DisplayErrorNotifier()
    {
      picErrorNotifier.Visible = _isErrorActive;
      // The icon shares the control with tlpMain, so it must sit on top of it to stay visible.
      picErrorNotifier.BringToFront();
    }

    private void Text_TextChanged(object sender, EventArgs e)
    {
      if (_isLoading)
        return;

      // This validates before AfterDataChanged, so the host sees a current ValidationResult.
      ValidateData();

      if (AfterDataChanged != null)
      {
        AfterDataChanged();
      }
    }

    /// <summary>
    /// Move notifier when resizing is done
    /// </summary>
    private void Text_SizeChanged(object sender, EventArgs e)
    {
      picErrorNotifier.Top = txtText.Top + 1;
      // This right-aligns the icon inside the box with a 4 + 16 pixel gap. For example, Left 0,
      // Width 300 and an icon 16 wide give 300 - 16 - 20 = 264.
      picErrorNotifier.Left = txtText.Left + txtText.Width - picErrorNotifier.Width - 4 - 16;
    }
  }
}
