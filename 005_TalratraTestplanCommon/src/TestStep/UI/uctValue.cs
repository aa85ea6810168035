/*
 * Edits one nominal value of a test step: the number, its display precision, dimension type, unit,
 * a deviation given as lower and upper offsets or as an ISO fit, and an optional reference value.
 * Callers run Init to fill the three combo boxes, then DisplayData or ResetData to load a
 * NominalValue, and SaveData to write the edited state back into a NominalValue. While a value
 * loads, _isLoading makes the change handlers skip their work. Afterwards, edits of the nominal
 * value, deviation type or deviation editors update the _current* fields, rerun DimensionValidator
 * through ValidateData, refresh the read-only minimum and maximum boxes and raise
 * AfterDataChanged.
 */
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using Talratra.Standards;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.TestStep.Validation;
using Talratra.Units;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Threading;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.TestStep.UI
{
    public partial class uctValue : UserControl
    {
        /// <summary>
        /// Signature of AfterDataChanged. It has no arguments, so subscribers read what they need
        /// from the control, for example through DataChanged.
        /// </summary>
        public delegate void AfterDataChangedHandler();

        #region EVENTS

        /// <summary>
        /// Raised after user edits of the nominal value, either precision box, the deviation type,
        /// any deviation editor or a confirmed reference value. The handlers do not raise it while
        /// _isLoading is true.
        /// </summary>
        public event AfterDataChangedHandler AfterDataChanged;

        /// <summary>
        /// Signature of DataValidated. Subscribers read the outcome from ValidationResult.
        /// </summary>
        public delegate void DataValidatedHandler();

        /// <summary>
        /// Raised at the end of each ValidateData pass that gets past the loading check. It fires
        /// after the error marks are set and before the minimum and maximum are recalculated.
        /// </summary>
        public event DataValidatedHandler DataValidated;

        #endregion

        #region PROPERTIES

        /// <summary>
        /// Instance of SettingsForms to handle the position of "this" and the colors
        /// </summary>
        private SettingsHandler _formSettings = null;

        /// <summary>
        /// When true, the error notifier on nominal value must be shown.
        /// </summary>
        private bool _isErrorActiveNominalValue = false;

        /// <summary>
        /// When the value is loading, events are ignored
        /// </summary>
        private bool _isLoading = true;

        /// <summary>
        /// Currently active precision
        /// </summary>
        private int _currentPrecision = 3;

        /// <summary>
        /// Set by Init. The reference value button is enabled only when this is true and the
        /// deviation type is Value.
        /// </summary>
        private bool _referenceValueAvailable = false;

        /// <summary>
        /// Check, if the value was changed
        /// </summary>
        public bool DataChanged
        {
            // Reads _currentValue, so DisplayData must have run first. The combo boxes also need
            // selected items, because their SelectedItem is cast and dereferenced without a null
            // check.
            get
            {
                // Returns true as soon as any edited field differs from the loaded object.
                // Nullable numbers on the stored side are mapped to 0 first: a stored nominal of
                // null and a displayed 0 compare as 0 != 0, so they count as unchanged.
                if (
                    _currentNominalValue != (_currentValue.Value ?? 0) ||
                    _currentPrecision != _currentValue.Precision ||
                    ((DeviationTypeInfo)cmbDeviationType.SelectedItem).DeviationType != _currentValue.Deviation.DeviationType ||
                    uctISODeviation.Value != _currentValue.Deviation.ISODeviation ||
                    uctLowerDeviation.Value != _currentValue.Deviation.LowerDeviation ||
                    uctUpperDeviation.Value != _currentValue.Deviation.UpperDeviation ||
                    ((DimensionTypeInfo)cmbDimensionType.SelectedItem).DimensionType != _currentValue.ValueType ||
                    _currentTolerancePrecision != _currentValue.Deviation.Precision ||
                    cmbUnit.SelectedItem != _currentValue.Unit ||
                    _currentReferenceUnit != _currentValue.Deviation.ReferenceUnit ||
                    _currentReferenceValue != (_currentValue.Deviation.ReferenceValue ?? 0)
                    )
                {
                    return true;
                }

                return false;
            }
        }

        /// <summary>
        /// Validation result
        /// </summary>
        public ValidationResult ValidationResult { get; private set; } = new ValidationResult();

        /// <summary>
        /// Current test step value
        /// </summary>
        private NominalValue _currentValue = null;

        /// <summary>
        /// Temporary nominal value
        /// </summary>
        private double _nominalValue = 0;

        /// <summary>
        /// Temporary deviation
        /// </summary>
        private Deviation _deviation = null;

        /// <summary>
        /// Nominal value in the control
        /// </summary>
        double _currentNominalValue = 0;

        /// <summary>
        /// Deviation in the control
        /// </summary>
        private Deviation _currentDeviation = null;

        /// <summary>
        /// Deviation precision currently available
        /// </summary>
        private int _currentTolerancePrecision = 0;

        /// <summary>
        /// Reference value
        /// </summary>
        private double _currentReferenceValue = 0;

        /// <summary>
        /// Reference unit
        /// </summary>
        private Unit _currentReferenceUnit = null;

        #endregion

        #region CONSTRUCTOR

        /// <summary>
        /// Wires the child controls' events to this control's handlers. Because _isLoading starts
        /// as true, the nominal value, deviation type and deviation handlers ignore input until the
        /// first DisplayValueData completes.
        /// </summary>
        public uctValue()
        {
            InitializeComponent();

            // Gives both deviation editors the default precision of 3 until a tolerance precision
            // entry replaces it.
            uctLowerDeviation.Precision = _currentPrecision;
            uctUpperDeviation.Precision = _currentPrecision;

            // The nominal value box gets key filtering, reparsing on each change, reformatting
            // when it loses focus, and repositioning of the error icon when it is resized.
            txtNominalValue.KeyPress += NominalValue_KeyPress;
            txtNominalValue.TextChanged += NominalValue_TextChanged;
            txtNominalValue.LostFocus += NominalValue_LostFocus;
            txtNominalValue.SizeChanged += NominalValue_SizeChanged;

            txtPrecision.KeyPress += Precision_KeyPress;
            txtPrecision.TextChanged += Precision_TextChanged;

            // Both precision boxes share the digit-only key filter. Their change handlers differ:
            // one reformats the nominal value, the other sets the deviation editors' precision.
            txtTolerancePrecision.KeyPress += Precision_KeyPress;
            txtTolerancePrecision.TextChanged += TolerancePrecision_TextChanged;

            // All three deviation editors report changes through the same handler, which
            // revalidates and raises AfterDataChanged.
            uctLowerDeviation.DataChanged += Deviation_DataChanged;
            uctUpperDeviation.DataChanged += Deviation_DataChanged;
            uctISODeviation.DataChanged += Deviation_DataChanged;

            cmbDeviationType.SelectedIndexChanged += DeviationType_SelectedIndexChanged;

            btnReferenceValue.Click += ReferenceValue_Click;
        }
        #endregion

        #region DISPLAY DATA METHODS

        /// <summary>
        /// Displays combo boxs and availabled tolarances
        /// </summary>
        /// <param name="dimensionTypes">Available dimension types</param>
        /// <param name="activateDimensionType">Activate dimension type control</param>
        /// <param name="units">Availabled units</param>
        /// <param name="deviationTypes">Available tolerances</param>
        public void Init(List<DimensionTypeInfo> dimensionTypes, bool activateDimensionType, List<Unit> units, List<DeviationTypeInfo> deviationTypes,
            bool referenceValueAvailable, SettingsHandler formSettings)
        {
            // The settings handler is kept only to be passed on to the reference value dialog.
            _formSettings = formSettings;
            _referenceValueAvailable = referenceValueAvailable;

            // The selection is captured before Clear so it can be restored after the list is
            // refilled. Contains compares by Equals, so the old choice is restored only if the new
            // list still contains a matching entry.
            var selectedDimensionType = cmbDimensionType.SelectedItem as DimensionTypeInfo;

            cmbDimensionType.Properties.Items.Clear();
            cmbDimensionType.Properties.Items.AddRange(dimensionTypes);

            if (selectedDimensionType != null && dimensionTypes.Contains(selectedDimensionType))
            {
                cmbDimensionType.SelectedItem = selectedDimensionType;
            }
            else
            {
                // Falls back to the first entry when nothing was selected or the old choice is no
                // longer offered.
                cmbDimensionType.SelectedIndex = 0;
            }

            // Only enabling is controlled. A selection is still made while the box is disabled.
            cmbDimensionType.Enabled = activateDimensionType;

            var selectedToleranceType = cmbDeviationType.SelectedItem as DeviationTypeInfo;

            cmbDeviationType.Properties.Items.Clear();
            cmbDeviationType.Properties.Items.AddRange(deviationTypes);

            if (selectedToleranceType != null && deviationTypes.Contains(selectedToleranceType))
            {
                cmbDeviationType.SelectedItem = selectedToleranceType;
            }
            else
            {
                cmbDeviationType.SelectedIndex = 0;
            }

            Unit selectedUnit = cmbUnit.SelectedItem as Unit;

            cmbUnit.Properties.Items.Clear();
            cmbUnit.Properties.Items.AddRange(units);

            if (selectedUnit != null && units.Contains(selectedUnit))
            {
                cmbUnit.SelectedItem = selectedUnit;
            }
            else
            {
                cmbUnit.SelectedIndex = 0;
            }

            // Runs last because it reads the deviation type chosen above and the flag stored at
            // the top of the method.
            ActivateReferenceValueButton();
        }

        /// <summary>
        /// Displays nominal value data
        /// </summary>
        /// <param name="value">Nominal value object</param>
        public void DisplayData(NominalValue value)
        {
            // _currentValue becomes the baseline that DataChanged compares against.
            _currentValue = value;

            DisplayValueData(value);
        }

        /// <summary>
        /// Resets nominal value control with a old value
        /// </summary>
        /// <param name="value">Nominal value object</param>
        public void ResetData(NominalValue value)
        {
            // Reloads the controls without replacing the DataChanged baseline. After a reset, the
            // baseline is still the object from the last DisplayData.
            DisplayValueData(value);
        }

        /// <summary>
        /// Displays nominal value data
        /// </summary>
        /// <param name="value">Nominal value object</param>
        public void DisplayValueData(NominalValue value)
        {
            // Keeping _isLoading true for the whole load makes the change handlers skip validation
            // and AfterDataChanged while controls are set from code. ValidateData then runs once
            // at the end.
            _isLoading = true;

            // A null nominal value is shown and kept as 0, and a null reference value also becomes
            // 0. value.Deviation is dereferenced directly, so it must be set.
            _nominalValue = value.Value ?? 0;
            _deviation = value.Deviation;
            _currentPrecision = value.Precision;
            _currentReferenceValue = value.Deviation.ReferenceValue ?? 0;
            _currentReferenceUnit = value.Deviation.ReferenceUnit;

            // DisplayNominalValue also sets _currentNominalValue. The following txtPrecision
            // assignment fires Precision_TextChanged, which clamps the precision to 5 and
            // reformats the nominal text with it.
            DisplayNominalValue(_nominalValue, _currentPrecision);
            txtPrecision.Text = _currentPrecision.ToString();

            // The stored enum values are turned into combo box entries through GetByType before
            // being selected.
            cmbDimensionType.SelectedItem = DimensionTypeInfo.GetByType(value.ValueType);
            cmbUnit.SelectedItem = value.Unit;
            cmbDeviationType.SelectedItem = DeviationTypeInfo.GetByType(_deviation.DeviationType);

            // ActivateDeviationControls enables the editors for the chosen type, clears the
            // others, and may overwrite the tolerance precision with the nominal precision. The
            // next two lines then put back the stored tolerance precision, so this order matters.
            ActivateDeviationControls((DeviationTypeInfo)cmbDeviationType.SelectedItem);
            txtTolerancePrecision.Text = _deviation.Precision.ToString();
            _currentTolerancePrecision = _deviation.Precision;

            // Deviation values are loaded after activation because ActivateDeviationControls
            // clears them. Only the Value case also copies the ISO text; for None the ISO text is
            // set to empty.
            switch (_deviation.DeviationType)
            {
                case EnumDeviationType.Value:
                    uctLowerDeviation.Value = _deviation.LowerDeviation;
                    uctUpperDeviation.Value = _deviation.UpperDeviation;
                    uctISODeviation.Value = _deviation.ISODeviation;
                    break;
                case EnumDeviationType.ISO:
                    uctLowerDeviation.Value = null;
                    uctUpperDeviation.Value = null;
                    uctISODeviation.Value = _deviation.ISODeviation;
                    break;
                case EnumDeviationType.None:
                default:
                    uctLowerDeviation.Value = null;
                    uctUpperDeviation.Value = null;
                    uctISODeviation.Value = "";
                    break;
            }

            ActivateReferenceValueButton();

            // Cleared before ValidateData, because ValidateData and CalculateMinMaxValues return
            // immediately while loading.
            _isLoading = false;

            ValidateData();
        }

        /// <summary>
        /// Saves nominal value
        /// </summary>
        /// <param name="value">Nominal value object</param>
        public void SaveData(NominalValue value)
        {
            // Writes the edited state, not the loaded object. The nominal value is the last number
            // parsed or displayed, and the combo box selections are cast without null checks.
            value.Value = _currentNominalValue;
            value.Precision = _currentPrecision;
            value.ValueType = ((DimensionTypeInfo)cmbDimensionType.SelectedItem).DimensionType;
            value.Unit = cmbUnit.SelectedItem as Unit;

            // A new Deviation instance is assigned instead of editing the existing one, so other
            // holders of the old deviation object keep their values. The reference value is stored
            // as a number, so a missing reference is saved as 0.
            value.Deviation = new Deviation();
            value.Deviation.DeviationType = ((DeviationTypeInfo)cmbDeviationType.SelectedItem).DeviationType;
            value.Deviation.ISODeviation= uctISODeviation.Value;
            value.Deviation.LowerDeviation = uctLowerDeviation.Value;
            value.Deviation.UpperDeviation = uctUpperDeviation.Value;
            value.Deviation.Precision = _currentTolerancePrecision;
            value.Deviation.ReferenceUnit = _currentReferenceUnit;
            value.Deviation.ReferenceValue = _currentReferenceValue;
        }

        /// <summary>
        /// Activates or deavtivates the reference value button
        /// </summary>
        public void ActivateReferenceValueButton()
        {
            // Expects cmbDeviationType to have a selected DeviationTypeInfo, since deviationType
            // is dereferenced without a check.
            var deviationType = cmbDeviationType.SelectedItem as DeviationTypeInfo;

            btnReferenceValue.Enabled = deviationType.DeviationType == EnumDeviationType.Value &&
                _referenceValueAvailable == true;
        }

        /// <summary>
        /// Displays the nominal value with the correct format
        /// </summary>
        /// <param name="nominalValue">Nominal value to display</param>
        /// <param name="precision">Precision</param>
        private void DisplayNominalValue(double nominalValue, int precision)
        {
            // Keeps _currentNominalValue in step with the text, so SaveData, DataChanged and the
            // minimum/maximum calculation all use the displayed number.
            _currentNominalValue = nominalValue;

            // The N format uses the current culture and includes group separators. For example,
            // 1234.5 at precision 3 gives 1,234.500 in an English culture, and double.TryParse in
            // the handlers accepts those separators again.
            txtNominalValue.Text = nominalValue.ToString("N" + precision.ToString());
        }

        /// <summary>
        /// Activates or deactivatesthe deviation controls due to the selected deviation type
        /// </summary>
        /// <param name="deviationType">Tolerance type</param>
        private void ActivateDeviationControls(DeviationTypeInfo deviationType)
        {
            // Only the editors of the chosen type are activated. The inactive editors are cleared
            // so SaveData and validation do not pick up old deviations; the Value case clears just
            // the ISO text.
            switch (deviationType.DeviationType)
            {
                case EnumDeviationType.Value:
                    uctISODeviation.Activated = false;
                    uctLowerDeviation.Activated = true;
                    uctUpperDeviation.Activated = true;
                    uctISODeviation.Value = "";
                    break;
                case EnumDeviationType.ISO:
                    uctISODeviation.Activated = true;
                    uctLowerDeviation.Activated = false;
                    uctUpperDeviation.Activated = false;
                    uctLowerDeviation.Value = null;
                    uctUpperDeviation.Value = null;
                    break;
                case EnumDeviationType.None:
                default:
                    uctISODeviation.Activated = false;
                    uctLowerDeviation.Activated = false;
                    uctUpperDeviation.Activated = false;
                    uctLowerDeviation.Value = null;
                    uctUpperDeviation.Value = null;
                    uctISODeviation.Value = "";
                    break;
            }

            //change the tolerance precision to nominal value precision if prev. selection was none
            if (_currentDeviation == null || _currentDeviation.DeviationType == EnumDeviationType.None)
            {
                _currentTolerancePrecision = _currentPrecision;
            }

            // Assigning the text fires TolerancePrecision_TextChanged, which parses it back,
            // clamps it to 5 and passes it to both deviation editors.
            txtTolerancePrecision.Text = _currentTolerancePrecision.ToString();
        }

        #endregion

        #region VALIDATATION

        /// <summary>
        /// Validates the data of the control
        /// </summary>
        private void ValidateData()
        {
            // Skipped while loading; DisplayValueData calls this once after clearing the flag.
            if (_isLoading == true)
            {
                return;
            }

            DeviationTypeInfo selectedTolerance = cmbDeviationType.SelectedItem as DeviationTypeInfo;

            ValidationResult = DimensionValidator.Validate(_currentNominalValue, selectedTolerance.DeviationType,
                uctLowerDeviation.Value, uctUpperDeviation.Value, uctISODeviation.Value);

            // All error marks are cleared first so that marks from an earlier pass do not remain.
            // The switch below then sets only the marks for the current error.
            uctISODeviation.ErrorActive = false;
            uctLowerDeviation.ErrorActive = false;
            uctUpperDeviation.ErrorActive = false;
            _isErrorActiveNominalValue = false;
            
            DisplayErrorNotifier();

            // ErrorNumber is read as an EnumDimensionValidationError. CalculateMinMaxValues treats
            // 0 as valid.
            EnumDimensionValidationError errorNumber = (EnumDimensionValidationError)ValidationResult.ErrorNumber;
            
            // Each error marks the editors it concerns: both deviation editors for an invalid
            // pair, one editor for a single invalid bound, and the ISO editor for an invalid fit.
            // Errors not listed here leave every editor unmarked.
            switch (errorNumber)
            {
                case EnumDimensionValidationError.NominalValueBelowZero:
                    _isErrorActiveNominalValue = false;
                    DisplayErrorNotifier();
                    break;
                case EnumDimensionValidationError.LowerGreaterThenUpper:
                case EnumDimensionValidationError.InvalidLowerAndUpper:
                    uctLowerDeviation.ErrorActive = true;
                    uctUpperDeviation.ErrorActive = true;
                    break;
                case EnumDimensionValidationError.LowerGreaterThenNominal:
                case EnumDimensionValidationError.InvalidLower:
                    uctLowerDeviation.ErrorActive = true;
                    break;
                case EnumDimensionValidationError.InvalidISO:
                    uctISODeviation.ErrorActive = true;
                    break;
                case EnumDimensionValidationError.InvalidUpper:
                    uctUpperDeviation.ErrorActive = true;
                    break;
            }

            //nominal errors are not displayed in controls

            //event for forms
            if (DataValidated != null)
            {
                // Subscribers see the new ValidationResult, while the minimum and maximum boxes
                // still show the previous values at this point.
                DataValidated.Invoke();
            }

            //calculate min and max value
            CalculateMinMaxValues();
        }

        /// <summary>
        /// Calculates the min and max value
        /// </summary>
        private void CalculateMinMaxValues()
        {
            // Also reached from TolerancePrecision_TextChanged, which does not revalidate. In that
            // case it uses the ValidationResult from the last ValidateData pass.
            if (_isLoading == true)
            {
                return;
            }

            //clear texts
            txtMinimumValue.Text = "";
            // Both boxes stay empty when the last validation found an error.
            txtMaximumValue.Text = "";

            if (ValidationResult.ErrorNumber != 0)
            {
                return;
            }

            DeviationTypeInfo selectedTolerance = cmbDeviationType.SelectedItem as DeviationTypeInfo;

            //take greater positive value of the nominal and the tolerance
            int precision = Math.Max(_currentPrecision, _currentTolerancePrecision);

            // Results use the larger of the two precisions, so nominal precision 2 and tolerance
            // precision 3 give 3 decimals. For Value, the deviations are added as signed offsets
            // and an empty one counts as 0: nominal 10, lower -0.1 and upper 0.2 give 9.900 and
            // 10.200.
            switch (selectedTolerance.DeviationType)
            {
                case EnumDeviationType.Value:
                    txtMinimumValue.Text = (_currentNominalValue + (uctLowerDeviation.Value ?? 0)).ToString("N" + precision.ToString());
                    txtMaximumValue.Text = (_currentNominalValue + (uctUpperDeviation.Value ?? 0)).ToString("N" + precision.ToString());
                    break;

                case EnumDeviationType.ISO:
                    // For ISO, the nominal value and the fit text go to Calculator.GetTolerance.
                    // When the result is not an ISOFitTolerance, both boxes show zero at the
                    // chosen precision.
                    ISOFitTolerance isoTolerance = Calculator.GetTolerance(_currentNominalValue, uctISODeviation.Value) as ISOFitTolerance;
                    if (isoTolerance != null)
                    {
                        txtMinimumValue.Text = (_currentNominalValue + isoTolerance.LowerTolerance).ToString("N" + precision.ToString());
                        txtMaximumValue.Text = (_currentNominalValue + isoTolerance.UpperTolerance).ToString("N" + precision.ToString());
                    }
                    else
                    {
                        txtMinimumValue.Text = (0d).ToString("N" + precision.ToString());
                        txtMaximumValue.Text = (0d).ToString("N" + precision.ToString());
                    }
                    break;

                case EnumDeviationType.None:
                default:
                    // No deviation leaves both boxes empty.
                    break;
            }
        }

        /// <summary>
        /// Displays the error notifier for nominal value
        /// </summary>
        private void DisplayErrorNotifier()
        {
            // Visibility follows _isErrorActiveNominalValue. BringToFront keeps the icon in front
            // of tlpMain, its sibling in this control.
            picErrorNotifier.Visible = _isErrorActiveNominalValue;
            picErrorNotifier.BringToFront();
        }

        #endregion

        #region EVENTS

        /// <summary>
        /// Allows only if numbers
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void NominalValue_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Allowed keys are the digits, backspace, ctrl+v, ctrl+c and each character of the
            // culture's currency decimal separator. Anything else, including a minus sign, is
            // rejected by setting Handled. Pasted text is not filtered here; it is checked only by
            // the parse in NominalValue_TextChanged.
            int[] allowedKeys = new int[] { '0', '1', '2', '3', '4', '5', '6', '7', '8', '9', 8, 22, 3 }; //0 to 9, backspace, ctrl+v, ctrl+c
            int[] separatorKeys = System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator.ToList().Select(c => (int)c).ToArray();

            allowedKeys = allowedKeys.Concat(separatorKeys).ToArray();

            int key = Convert.ToInt32(e.KeyChar);

            if (allowedKeys.Contains(key) == false)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Allows only numbers
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Precision_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Digits and backspace only. Unlike the nominal filter, ctrl+v and ctrl+c are rejected
            // here.
            int[] allowedKeys = new int[] { '0', '1', '2', '3', '4', '5', '6', '7', '8', '9', 8 }; //0 to 9, backspace

            int key = Convert.ToInt32(e.KeyChar);

            if (allowedKeys.Contains(key) == false)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Format the nominal value and validates the data
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void NominalValue_TextChanged(object sender, EventArgs e)
        {
            // Ignored during loading, when DisplayValueData sets the text itself.
            if (_isLoading)
            {
                return;
            }

            double nominalValue = 0;
            // Text that does not parse keeps the previous _currentNominalValue; a lone separator,
            // for example, leaves the last valid number. Validation and the change event still
            // run.
            if (double.TryParse(txtNominalValue.Text, out nominalValue))
            {
                _currentNominalValue = nominalValue;
            }

            ValidateData();

            if (AfterDataChanged != null)
            {
                AfterDataChanged();
            }
        }

        /// <summary>
        /// Changes the precision of the nominal value and the control
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Precision_TextChanged(object sender, EventArgs e)
        {
            // int.TryParse leaves 0 on failure, so empty text gives precision 0. Values above 5
            // are clamped, so typing 7 gives 5.
            _currentPrecision = 0;
            int.TryParse(txtPrecision.Text, out _currentPrecision);

            _currentPrecision = Math.Min(_currentPrecision, 5);

            // Setting the nominal text fires NominalValue_TextChanged, which reparses the number
            // and revalidates unless loading.
            DisplayNominalValue(_currentNominalValue, _currentPrecision);

            // Rewrites the box when it differs from the clamped number, so 07 or 9 become 5 and
            // empty text becomes 0. The assignment re-enters this handler once; on that second
            // pass the text matches and no rewrite happens.
            if (string.Equals(txtPrecision.Text, _currentPrecision.ToString(), StringComparison.OrdinalIgnoreCase) == false)
            {
                //set control text to default precision if EditMode after adding "0"-chars
                txtPrecision.Text = _currentPrecision.ToString();
            }

            // Selecting all the text means the next digit typed replaces the whole value.
            txtPrecision.SelectAll();

            if (_isLoading == false && AfterDataChanged != null)
            {
                AfterDataChanged();
            }
        }

        /// <summary>
        /// Changes the precision of the tolerances
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void TolerancePrecision_TextChanged(object sender, EventArgs e)
        {
            // Parsed and clamped like the nominal precision. The result goes to both deviation
            // editors, and the minimum and maximum are redrawn at the new precision without
            // revalidating.
            _currentTolerancePrecision = 0;
            int.TryParse(txtTolerancePrecision.Text, out _currentTolerancePrecision);

            _currentTolerancePrecision = Math.Min(_currentTolerancePrecision, 5);

            uctLowerDeviation.Precision = _currentTolerancePrecision;
            uctUpperDeviation.Precision = _currentTolerancePrecision;

            CalculateMinMaxValues();

            // Same normalisation as in Precision_TextChanged. The re-entry applies the same
            // precision again and then stops.
            if (string.Equals(txtTolerancePrecision.Text, _currentTolerancePrecision.ToString(), StringComparison.OrdinalIgnoreCase) == false)
            {
                //set control text to default precision if EditMode after adding "0"-chars
                txtTolerancePrecision.Text = _currentTolerancePrecision.ToString();
            }

            txtTolerancePrecision.SelectAll();

            if (_isLoading == false && AfterDataChanged != null)
            {
                AfterDataChanged();
            }
        }

        /// <summary>
        /// Redisplays the nominal value to default
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void NominalValue_LostFocus(object sender, EventArgs e)
        {
            // On leaving the box, the text is reparsed and reformatted with the current precision.
            // Text that does not parse becomes 0, so an empty box shows 0.000 at precision 3, and
            // _currentNominalValue is set to 0 as well.
            double nominalValue = 0;
            double.TryParse(txtNominalValue.Text, out nominalValue);

            DisplayNominalValue(nominalValue, _currentPrecision);

            if (_isLoading == false && AfterDataChanged != null)
            {
                AfterDataChanged();
            }
        }

        /// <summary>
        /// Calculate the location of the picture box "error notifier"
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void NominalValue_SizeChanged(object sender, EventArgs e)
        {
            // Places the error icon one pixel below the top of the box and inside its right edge,
            // so it follows the box when the layout resizes it.
            picErrorNotifier.Top = txtNominalValue.Top + 1;
            picErrorNotifier.Left = (txtNominalValue.Left + txtNominalValue.Width) - picErrorNotifier.Width - 4; //-4 because of a white line within the textedit
        }

        /// <summary>
        /// Changes the visibility of the controls for ISO fit or manual entry
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void DeviationType_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Skipped while loading; DisplayValueData calls ActivateDeviationControls itself.
            if (_isLoading == true)
            {
                return;
            }

            // Switching type clears the editors of the other type. The reference button state and
            // the validation then follow the new type.
            ActivateDeviationControls(cmbDeviationType.SelectedItem as DeviationTypeInfo);
            ActivateReferenceValueButton();

            ValidateData();

            if (AfterDataChanged != null)
            {
                AfterDataChanged();
            }
        }

        /// <summary>
        /// Data changed evevr in the usercontrol uctTolerance or in ISO tolerance
        /// </summary>
        private void Deviation_DataChanged()
        {
            // Shared by the three deviation editors. Their events are ignored while
            // DisplayValueData sets their values.
            if (_isLoading == true)
            {
                return;
            }

            ValidateData();

            if (AfterDataChanged != null)
            {
                AfterDataChanged();
            }
        }

        /// <summary>
        /// Shows a reference value form to set a reference
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ReferenceValue_Click(object sender, EventArgs e)
        {
            // The dialog gets the form settings from Init, the length units from UnitHandler, and
            // the current reference together with the nominal precision.
            var form = new frmReferenceValue(_formSettings); 
           
            form.Init(UnitHandler.Instance.GetUnitsByClass(EnumUnitClass.Length));
            form.DisplayData(_currentReferenceValue, _currentPrecision, _currentReferenceUnit);

            // Only OK applies the dialog's values. Nothing is revalidated, because the reference
            // value is not passed to DimensionValidator or used in the minimum/maximum
            // calculation.
            if(form.ShowDialog() == DialogResult.OK)
            {
                _currentReferenceUnit = form.ReferenceUnit;
                _currentReferenceValue = form.ReferenceValue;

                if (AfterDataChanged != null)
                {
                    AfterDataChanged();
                }
            }
        }
        #endregion
    }
}
