using DevExpress.XtraEditors;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.TestStep.Validation;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using static Talratra.Testplan.Common.TestStep.UI.uctValueCompact;

namespace Talratra.Testplan.Common.TestStep.UI
{
    public partial class uctValueCompact : UserControl
    {
        public delegate void AfterDataChangedHandler();
        public delegate void DataValidatedHandler();

        private bool _isErrorActive = false;
        private NominalValue _currentValue = null;

        // Conditions to edit a dimension
        private bool _referenceValueAvailable = false;
        private List<DeviationTypeInfo> _deviationTypes = null;
        private List<DimensionTypeInfo> _dimensionTypes = null;
        private bool _activateDimensionType = false;
        private List<Units.Unit> _units = null;
        private SettingsHandler _formSettings;

        /// <summary>
        /// Treats Validation Result
        /// </summary>
        public ValidationResult ValidationResult { get; private set; } = new ValidationResult();
        /// <summary>
        /// Treats Data Change Event
        /// </summary>
        public event AfterDataChangedHandler AfterDataChanged;
        /// <summary>
        /// Validates Data Event
        /// </summary>
        public event DataValidatedHandler DataValidated;
        //is control currently loaded ?
        private bool _isLoading = true;
        /// <summary>
        /// Class Constructor
        /// </summary>
        public uctValueCompact()
        {
            InitializeComponent();

            //subscribe to events
            txtValue.KeyPress += Value_KeyPress;
            txtValue.TextChanged += Value_TextChanged;
            txtValue.LostFocus += Value_LostFocus;
            txtValue.SizeChanged += Value_SizeChanged;

            btnEditValue.Click += EditValue_Click;
            this.EnabledChanged += Control_EnabledChanged;
        }
        /// <summary>
        /// Initializes class by setting options
        /// </summary>
        /// <param name="dimensionTypes">List of dimension types</param>
        /// <param name="activateDimensionType">true, if dimension type is activated</param>
        /// <param name="units">List of dimension units</param>
        /// <param name="deviationTypes">List of deviation types</param>
        /// <param name="referenceValueAvailable">true, if reference value is available</param>
        /// <param name="formSettings">settings receiver</param>
        public void Init(List<DimensionTypeInfo> dimensionTypes, bool activateDimensionType, List<Units.Unit> units, List<DeviationTypeInfo> deviationTypes, bool referenceValueAvailable, SettingsHandler formSettings)
        {
            _dimensionTypes = dimensionTypes;
            _activateDimensionType = activateDimensionType;
            _units = units;
            _deviationTypes = deviationTypes;
            _referenceValueAvailable = referenceValueAvailable;
            _formSettings = formSettings;
        }
        /// <summary>
        /// Displays nominal value
        /// </summary>
        /// <param name="value">nominal value</param>
        public void DisplayData(NominalValue value)
        {
            // The _isLoading flag keeps Value_TextChanged from treating the programmatic text
            // change as a user edit. AfterDataChanged is not raised for loaded data, and
            // ValidateData runs once after the flag is cleared.
            _isLoading = true;
            // The control works on a copy, so edits stay local until SaveData copies them back.
            // The value passed in must not be null.
            _currentValue = value.Clone();
            // A null Value is shown as 0, and DisplayNominalValue also writes that 0 back into the
            // copy.
            DisplayNominalValue(_currentValue.Value.GetValueOrDefault(0));
            _isLoading = false;
            ValidateData();
        }
        /// <summary>
        /// Set Data
        /// </summary>
        /// <param name="nominalValue">nominal value</param>
        /// <param name="deviation">dimension deviation</param>
        /// <param name="precision">precision value</param>
        public void SetData(double nominalValue, Deviation deviation, int precision)
        {
            _isLoading = true;
            if (_currentValue != null)
            {
                _currentValue.Value = nominalValue;
                _currentValue.Precision = precision;
                // The deviation is copied into the existing Deviation object instead of replacing
                // the reference.
                deviation.CopyTo(_currentValue.Deviation);
            }
            DisplayNominalValue(nominalValue);
            _isLoading = false;
            ValidateData();
        }
        /// <summary>
        /// Reset to default data
        /// </summary>
        public void ResetData()
        {
            _isLoading = true;
            DisplayNominalValue(0);
            _isLoading = false;
            ValidateData();
        }
        /// <summary>
        /// Save Data
        /// </summary>
        /// <param name="value">nominal value</param>
        public void SaveData(NominalValue value)
        {
            _currentValue.CopyTo(value);
        }
        /// <summary>
        /// Check if Values are different
        /// </summary>
        /// <param name="compareValue">Value to compare with</param>
        public bool Changed(NominalValue compareValue)
        {
            // With no value loaded this always reports no change, whatever compareValue is.
            if (_currentValue == null)
                return false;
            return !_currentValue.Equals(compareValue);
        }
        /// <summary>
        /// Displays nominal value
        /// </summary>
        /// <param name="nominalValue">nominal value</param>
        private void DisplayNominalValue(double nominalValue)
        {
            // A precision of 3 applies only when no value is loaded. For example, 1234.5 with
            // precision 2 shows as "1,234.50" under en-US, because "N" adds group separators in
            // the current culture.
            int precision = 3;
            if (_currentValue != null)
            {
                _currentValue.Value = nominalValue;
                precision = _currentValue.Precision;
            }
            txtValue.Text = nominalValue.ToString("N" + precision.ToString());
        }
        /// <summary>
        /// Handles 'Value_LostFocus' Event
        /// Reformats the entered value
        /// </summary>
        /// <param name="sender">Text Edit Control</param>
        /// <param name="e">Event</param>
        private void Value_LostFocus(object sender, EventArgs e)
        {
            // Text that does not parse becomes 0 here, and the reformatted number replaces what
            // was typed.
            double dummy = 0;
            double.TryParse(txtValue.Text, out dummy);
            DisplayNominalValue(dummy);
        }
        /// <summary>
        /// Handles 'Value_TextChanged' Event
        /// </summary>
        /// <param name="sender">Text Edit Control</param>
        /// <param name="e">Event</param>
        private void Value_TextChanged(object sender, EventArgs e)
        {
            // Text set by DisplayData, SetData or ResetData is ignored here, so they raise no
            // AfterDataChanged.
            if (_isLoading)
                return;
            double dummy = 0;
            // Text that does not parse leaves the previous Value in place, but validation and
            // AfterDataChanged still run.
            if (double.TryParse(txtValue.Text, out dummy))
                if (_currentValue != null)
                    _currentValue.Value = dummy;
            ValidateData();

            if (AfterDataChanged != null)
                AfterDataChanged();
        }
        /// <summary>
        /// Handles 'Value_KeyPress' Event
        /// Checks For Suitable keystroks within the charset '0-9', decimal separator, 'Backspace', 'Copy' and 'Paste'
        /// </summary>
        /// <param name="sender">Text Edit Control</param>
        /// <param name="e">Event</param>
        private void Value_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Allowed codes are 48 to 57 for digits, 8 for Backspace, 22 for Ctrl+V and 3 for
            // Ctrl+C. A minus sign or group separator cannot be typed, and pasted text is not
            // filtered by this handler.
            int keyChar = e.KeyChar;
            List<int> validChars = new List<int>();
            validChars.AddRange(new List<int> { 48, 49, 50, 51, 52, 53, 54, 55, 56, 57, //0-9
                8,  //Backspace
                22, //Paste
                3}); //Copy
            // Only the characters of the current culture's currency decimal separator are added as
            // separators.
            validChars.AddRange(Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
                .ToList().Select(c => (int)c));

            e.Handled = !validChars.Contains(keyChar);
        }
        /// <summary>
        /// Handles 'Value_SizeChanged' Event
        /// used to set error notifier at the right position
        /// </summary>
        /// <param name="sender">Text Edit Control</param>
        /// <param name="e">Event</param>
        private void Value_SizeChanged(object sender, EventArgs e)
        {
            // The marker is a sibling laid over tlpMain, not a cell of it, so it has to be moved
            // by hand whenever the text box resizes. It sits 1 px below the top and 4 px in from
            // the right edge.
            picErrorNotifier.Top = txtValue.Top + 1;
            picErrorNotifier.Left = txtValue.Left + txtValue.Width - picErrorNotifier.Width - 4;
        }
        /// <summary>
        /// Handles 'EditValue_Click' Event
        /// Opens frmValue dialog for editing all values of the current nominal value
        /// </summary>
        /// <param name="sender">Button</param>
        /// <param name="e">Event</param>
        private void EditValue_Click(object sender, EventArgs e)
        {
            // The dialog receives _currentValue itself, and only an OK result writes the dialog's
            // data back into it.
            frmValue dialog = new frmValue(_formSettings);
            dialog.Init(_dimensionTypes, _activateDimensionType, _units, _referenceValueAvailable, _deviationTypes);
            dialog.DisplayData(_currentValue);

            if (dialog.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                dialog.SaveData(_currentValue);
                // DisplayData replaces _currentValue with a fresh clone, redisplays it and
                // revalidates.
                this.DisplayData(_currentValue);

                if (AfterDataChanged != null)
                    AfterDataChanged();
            }
        }
        /// <summary>
        /// Validates Data
        /// </summary>
        public void ValidateData()
        {
            // No validation runs while data is being loaded, so the result reflects only the
            // finished state.
            if (_isLoading)
                return;

            this.ValidationResult = new ValidationResult();
            _isErrorActive = false;
            // A disabled control, or one with no value, keeps an empty result and hides the
            // marker.
            if (this.Enabled)
                if (_currentValue != null)
                {
                    this.ValidationResult = DimensionValidator.Validate(
                        _currentValue.Value.GetValueOrDefault(0),
                        _currentValue.Deviation.DeviationType,
                        _currentValue.Deviation.LowerDeviation,
                        _currentValue.Deviation.UpperDeviation,
                        _currentValue.Deviation.ISODeviation);
                    // Any ErrorNumber other than 0 counts as an error.
                    _isErrorActive = this.ValidationResult.ErrorNumber != 0;
                }

            DisplayErrorNotifier();
            // DataValidated is raised even when the control is disabled.
            if (DataValidated != null)
                DataValidated();
        }
        /// <summary>
        /// Displays Error Notifier if Error is active
        /// </summary>
        private void DisplayErrorNotifier()
        {
            picErrorNotifier.Visible = _isErrorActive;
            // BringToFront keeps the marker drawn above the text box in tlpMain.
            picErrorNotifier.BringToFront();
        }
        /// <summary>
        /// Handles Control_EnabledChanged Event
        /// </summary>
        /// <param name="sender">Control</param>
        /// <param name="e">Event</param>
        private void Control_EnabledChanged(object sender, EventArgs e)
        {
            // Toggling Enabled revalidates, so disabling the control hides the error marker.
            ValidateData();
        }
    }
}
