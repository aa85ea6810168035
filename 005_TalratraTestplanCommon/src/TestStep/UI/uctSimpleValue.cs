namespace Talratra.Testplan.Common.TestStep.UI
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Threading;
    using System.Windows.Forms;

    using DevExpress.Utils;

    using Talratra.Testplan.Common.TestStep.Validation;

    /// <summary>
    /// user control for a simple value test step
    /// </summary>
    public partial class uctSimpleValue : UserControl, ITestStepControl
    {
        #region fields

        /// <summary>
        /// nominal value
        /// </summary>
        private double _value;
        
        /// <summary>
        /// is loading
        /// </summary>
        private bool _isLoading = true;

        /// <summary>
        /// is an error active
        /// </summary>
        private bool _isErrorActive;

        /// <summary>
        /// precision
        /// </summary>
        private int _precision;

        /// <summary>
        /// test step which is currently displayed
        /// </summary>
        private TestStepValue _testStep;

        #endregion


        #region events

        /// <summary>
        /// after data has changed
        /// </summary>
        public event AfterDataChangedHandler AfterDataChanged;

        /// <summary>
        /// delegate for after data changed
        /// </summary>
        public delegate void AfterDataChangedHandler();

        /// <summary>
        /// data has been validated
        /// </summary>
        public event DataValidatedHandler DataValidated;

        /// <summary>
        /// delegate for data validation
        /// </summary>
        public delegate void DataValidatedHandler();

        #endregion


        #region properties 

        /// <summary>
        /// gets or sets the result of the validation
        /// </summary>
        public ValidationResult ValidationResult { get; private set; } = new ValidationResult();

        /// <summary>
        /// Gets or sets the auto scroll height.
        /// </summary>
        public int AutoScrollHeight { get; private set; }

        /// <summary>
        /// Gets a value indicating whether data changed.
        /// </summary>
        public bool DataChanged
        {
            get
            {
                // The unit text is compared straight from the editor, while value and precision
                // use the parsed fields.
                return this._value != this._testStep.NominalValue
                       || this._precision != this._testStep.Precision
                       || this.txtUnit.Text != this._testStep.Unit;
            }
        }

        #endregion

        /// <summary>
        /// Initializes a new instance of the <see cref="uctSimpleValue"/> class.
        /// </summary>
        public uctSimpleValue()
        {
            // The editors are created here, so the height capture and event hookups must follow.
            this.InitializeComponent();

            // initializes internal variables
            this.AutoScrollHeight = this.Height;
            
            // initializes events
            this.txtNominalValue.KeyPress += this.NominalValue_KeyPress;
            this.txtNominalValue.TextChanged += this.NominalValue_TextChanged;
            this.txtNominalValue.LostFocus += this.NominalValue_LostFocus;
            this.txtNominalValue.SizeChanged += this.NominalValue_SizeChanged;
            
            this.txtPrecision.KeyPress += this.Precision_KeyPress;
            this.txtPrecision.TextChanged += this.Prescision_TextChanged;

            this.txtUnit.TextChanged += this.Unit_TextChanged;
        }

        /// <summary>
        /// display the data of the test step
        /// </summary>
        /// <param name="testStep">test step</param>
        public void DisplayData(TestStepBase testStep)
        {
            this._testStep = testStep as TestStepValue;
            this.DisplayTestStepData(this._testStep);
        }

        /// <summary>
        /// resets the data to an initial test step
        /// </summary>
        /// <param name="initialTestStep">initial test step</param>
        public void ResetData(TestStepBase initialTestStep)
        {
            this.DisplayTestStepData(initialTestStep as TestStepValue);
        }

        /// <summary>
        /// save the data of the control into the test step
        /// </summary>
        /// <param name="testStep">test step</param>
        public void SaveData(TestStepBase testStep)
        {
            (testStep as TestStepValue).NominalValue = this._value;
            (testStep as TestStepValue).Precision = this._precision;
            (testStep as TestStepValue).Unit = this.txtUnit.Text;
        }

        /// <summary>
        /// displays the data of a test step
        /// </summary>
        /// <param name="testStep">test step</param>
        private void DisplayTestStepData(TestStepValue testStep)
        {
            // Suppresses validation and change notifications while the editors are filled from the
            // test step.
            this._isLoading = true;

            // display data
            this.DisplayValue(testStep.NominalValue, testStep.Precision);
            // Setting this text raises the precision TextChanged handler, which reformats the
            // value with the same precision.
            this.txtPrecision.Text = testStep.Precision.ToString();
            this.txtUnit.Text = testStep.Unit;

            // Cleared before validation, because ValidateData returns at once while loading is
            // set.
            this._isLoading = false;

            // validate to display possible error notifications after changing the test step
            this.ValidateData();
        }

        /// <summary>
        /// displays the value
        /// </summary>
        /// <param name="value">value</param>
        /// <param name="precision">precision</param>
        private void DisplayValue(double value, int precision)
        {
            this._value = value;
            // The format "N" plus precision rounds the shown text and adds group separators, e.g.
            // 1234.567 with precision 2 shows "1,234.57" in an English culture; _value keeps the
            // unrounded number.
            this.txtNominalValue.Text = value.ToString("N" + precision);
        }


        /// <summary>
        /// validates the data
        /// </summary>
        private void ValidateData()
        {
            if (this._isLoading)
            {
                return;
            }

            // Only the nominal value is checked; deviation type, limits and text are passed as
            // none, zero and empty.
            this.ValidationResult = DimensionValidator.Validate(this._value, EnumDeviationType.None, 0.00, 0.00, string.Empty);

            this._isErrorActive = !this.ValidationResult.Valid;

            this.DisplayErrorNotifier();

            if (this.DataValidated != null)
            {
                this.DataValidated();
            }
        }

        /// <summary>
        /// displays the error notifier
        /// </summary>
        private void DisplayErrorNotifier()
        {
            // display or hide error notifier
            this.picErrorNotifier.Visible = this._isErrorActive;
            // The notifier is a sibling of the layout panel, so it is brought to the front to stay
            // visible over the text box.
            this.picErrorNotifier.BringToFront();
        }

        /// <summary>
        /// on key pressed in nominal value
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void NominalValue_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Key filtering applies only to typed characters; pasted text bypasses it, which is
            // why TryParse is used on focus loss.
            int keyChar = e.KeyChar;

            // key codes
            List<int> allowed = new List<int>();
            // Codes 48 to 57 are the digits, 8 is backspace, 22 and 3 are the control characters
            // for paste and copy.
            allowed.AddRange(new List<int> { 48, 49, 50, 51, 52, 53, 54, 55, 56, 57, 8, 22, 3 }); // numbers, back, strg-v, strg-c

            // decimal separator
            allowed.AddRange(Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator.ToList().Select(c => (int)c));

            // only allow the specified keys
            e.Handled = !allowed.Contains(keyChar);
        }
        
        /// <summary>
        /// on text changed nominal value
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void NominalValue_TextChanged(object sender, EventArgs e)
        {
            // Text set while loading must not report a user change.
            if (this._isLoading)
            {
                return;
            }

            // validate data, might be inproper because of the changed format
            this.ValidateData();

            if (this.AfterDataChanged != null)
            {
                this.AfterDataChanged();
            }
        }


        /// <summary>
        /// on lost focus nominal value
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void NominalValue_LostFocus(object sender, EventArgs e)
        {
            // Text that fails to parse, including empty text, becomes 0 here.
            double parseValue = 0;
            // Parsing uses the current culture, the same one whose separator the key filter
            // allows.
            double.TryParse(this.txtNominalValue.Text, out parseValue);

            // Only on focus loss does typed text reach _value, so DataChanged and SaveData see the
            // new number only after leaving the field.
            this.DisplayValue(parseValue, this._precision);
        }

        /// <summary>
        /// on key pressed in precision
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void Precision_KeyPress(object sender, KeyPressEventArgs e)
        {
            int keyChar = e.KeyChar;

            // key codes
            List<int> allowed = new List<int>();
            allowed.AddRange(new List<int> { 48, 49, 50, 51, 52, 53, 54, 55, 56, 57, 8 }); // numbers, back

            // only allow the specified keys
            e.Handled = !allowed.Contains(keyChar);
        }

        /// <summary>
        /// on text changed precision
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void Prescision_TextChanged(object sender, EventArgs e)
        {
            // Empty or unparsable text yields precision 0.
            this._precision = 0;
            int.TryParse(this.txtPrecision.Text, out this._precision);

            // maximum precision is 5 decimals
            this._precision = Math.Min(this._precision, 5);

            // changed value is lost, because of the rounding on rebind
            this.DisplayValue(this._value, this._precision);

            // Writing the text only when it differs avoids endless recursion, since the assignment
            // raises this handler again.
            if (!string.Equals(this.txtPrecision.Text, this._precision.ToString()))
            {
                this.txtPrecision.Text = this._precision.ToString();
            }

            // Selecting all lets the next keystroke replace the single allowed digit.
            this.txtPrecision.SelectAll();

            // Precision text set while loading reformats the value but raises no change event.
            if (!this._isLoading && this.AfterDataChanged != null)
            {
                this.AfterDataChanged();
            }
        }

        /// <summary>
        /// on text changed unit
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void Unit_TextChanged(object sender, EventArgs e)
        {
            if (!this._isLoading && this.AfterDataChanged != null)
            {
                this.AfterDataChanged();
            }
        }


        /// <summary>
        /// on size changed (width or height) of nominal value
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void NominalValue_SizeChanged(object sender, EventArgs e)
        {
            // The offsets of 1 and 4 pixels keep the icon inside the right edge of the nominal
            // value box whenever it resizes.
            this.picErrorNotifier.Top = this.txtNominalValue.Top + 1;
            this.picErrorNotifier.Left = this.txtNominalValue.Left + this.txtNominalValue.Width - this.picErrorNotifier.Width - 4;
        }
    }
}
