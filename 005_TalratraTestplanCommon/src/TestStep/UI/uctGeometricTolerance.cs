/*
 * Edits a geometric tolerance test step. DisplayData stores the step and copies its fields into
 * the text boxes while _isLoading is set, so the change handlers do not raise AfterDataChanged
 * during loading. Each edit to a symbol, tolerance or datum box runs EnableControls, which makes
 * Tolerance2, Datum2 and Datum3 read-only when the field they depend on is empty, and then
 * UpdatePreview, which builds a framed preview string from SymbolInfo values. DataChanged compares
 * the boxes with the stored step, and SaveData writes them back, storing empty strings for
 * read-only boxes. DisplayData must run before DataChanged is read, because DataChanged reads the
 * stored step.
 */
using System;
using System.Text;
using System.Linq;
using System.Windows.Forms;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Symbols;
using Talratra.Testplan.Common.Symbols.UI;
using Talratra.Testplan.Common.TestStep.UI;

namespace Talratra.Testplan.Common.TestStep.UI
{
    public partial class uctGeometricTolerance : UserControl, ITestStepControl
    {
        #region Fields
        /// <summary>
        /// Passed on to frmSelectSymbol each time the symbol dialog opens.
        /// </summary>
        private SettingsHandler _formSettings;
        /// <summary>
        /// Starts true, so text changes before the first DisplayTestStepData do not raise
        /// AfterDataChanged.
        /// </summary>
        private bool _isLoading = true;
        /// <summary>
        /// Guard that makes a nested call to EnableControls return at once.
        /// </summary>
        private bool _isEnablingControls = false;

        /// <summary>
        /// Set only by DisplayData. ResetData does not replace it, so DataChanged keeps comparing
        /// against the step last passed to DisplayData.
        /// </summary>
        private TestStepGeometricTolerance _currentTestStep;
        #endregion

        #region Properties
        public Validation.ValidationResult ValidationResult { get; private set; } = new Validation.ValidationResult();

        /// <summary>
        /// (from ITestStepControl) Height of the ScrollPanel, if you use an ScrollPanel within your Control. 0 if not relevant
        /// </summary>
        public Int32 AutoScrollHeight { get; private set; }

        /// <summary>
        /// (from ITestStepControl) Returns True, if the Data have been changed since DisplayData was called
        /// </summary>
        public bool DataChanged
        {
            get
            {
                // Symbol and Notes are compared untrimmed and the other fields trimmed, matching
                // how SaveData stores them. Read-only boxes are skipped because SaveData stores
                // empty strings for them, not their text.
                bool hasChanged = false;

                hasChanged = hasChanged || _currentTestStep.Symbol != txtSymbol.Text;
                hasChanged = hasChanged || _currentTestStep.Tolerance1 != txtTolerance1.Text.Trim();
                hasChanged = hasChanged || _currentTestStep.Datum1 != txtDatum1.Text.Trim();
                hasChanged = hasChanged || _currentTestStep.Notes != txtNotes.Text;

                if (!txtTolerance2.ReadOnly)
                {
                    hasChanged = hasChanged || _currentTestStep.Tolerance2 != txtTolerance2.Text.Trim();
                }

                if (!txtDatum2.ReadOnly)
                {
                    hasChanged = hasChanged || _currentTestStep.Datum2 != txtDatum2.Text.Trim();
                }

                if (!txtDatum3.ReadOnly)
                {
                    hasChanged = hasChanged || _currentTestStep.Datum3 != txtDatum3.Text.Trim();
                }

                return hasChanged;
            }
        }
        #endregion

        #region Constructors
        public uctGeometricTolerance(SettingsHandler formSettings)
        {
            InitializeComponent();

            _formSettings = formSettings;

            // Taken once from the designed height and never updated afterwards.
            this.AutoScrollHeight = this.Height;

            txtSymbol.TextChanged += Control_TextChanged;
            txtDatum1.TextChanged += Control_TextChanged;
            txtDatum2.TextChanged += Control_TextChanged;
            txtDatum3.TextChanged += Control_TextChanged;
            txtTolerance1.TextChanged += Control_TextChanged;
            txtTolerance2.TextChanged += Control_TextChanged;
            // Notes get their own handler because they affect neither the preview nor which boxes
            // are editable.
            txtNotes.TextChanged += Notes_TextChanged;

            btnAddSymbol.Click += AddSymbol_Click;
        }
        #endregion

        #region Methods
        /// <summary>
        /// (from ITestStepControl) Displays the Data from the given StorageObject
        /// </summary>
        public void DisplayData(TestStepBase testStep)
        {
            // DisplayTestStepData reads the step's fields directly, so the step passed in must be
            // a TestStepGeometricTolerance.
            _currentTestStep = testStep as TestStepGeometricTolerance;
            DisplayTestStepData(_currentTestStep);
        }

        /// <summary>
        /// (from ITestStepControl) Resets the Data in this UserControl to the initial stage, from the given StorageObject
        /// </summary>
        public void ResetData(TestStepBase initialTestStep)
        {
            DisplayTestStepData(initialTestStep as TestStepGeometricTolerance);
        }

        /// <summary>
        /// (from ITestStepControl) Saves the current Data from this UserControl in the given StorageObject
        /// </summary>
        public void SaveData(TestStepBase testStep)
        {
            var tmpTestStep = testStep as TestStepGeometricTolerance;

            tmpTestStep.Symbol = txtSymbol.Text;
            tmpTestStep.Tolerance1 = txtTolerance1.Text.Trim();
            tmpTestStep.Datum1 = txtDatum1.Text.Trim();
            tmpTestStep.Notes = txtNotes.Text;

            // A dependent value is cleared once its box is read-only. For example, after
            // Tolerance1 is emptied, Tolerance2 is saved as "" even if its box still shows text.
            if (!txtTolerance2.ReadOnly)
            {
                tmpTestStep.Tolerance2 = txtTolerance2.Text.Trim();
            }
            else
            {
                tmpTestStep.Tolerance2 = "";
            }
            if (!txtDatum2.ReadOnly)
            {
                tmpTestStep.Datum2 = txtDatum2.Text.Trim();
            }
            else
            {
                tmpTestStep.Datum2 = "";
            }

            if (!txtDatum3.ReadOnly)
            {
                tmpTestStep.Datum3 = txtDatum3.Text.Trim();
            }
            else
            {
                tmpTestStep.Datum3 = "";
            }
        }

        /// <summary>
        /// Displays the current Data for the given TestStepGeometricTolerance in the UI
        /// </summary>
        private void DisplayTestStepData(TestStepGeometricTolerance testStep)
        {
            // Each Text assignment raises TextChanged, so EnableControls and UpdatePreview run
            // once per field. The flag only stops AfterDataChanged from being raised. Datum1 is
            // assigned before Datum2 and Datum3, so the last run sees all fields and leaves the
            // final read-only states and preview.
            _isLoading = true;

            txtSymbol.Text = testStep.Symbol;
            txtTolerance1.Text = testStep.Tolerance1;
            txtTolerance2.Text = testStep.Tolerance2;

            txtDatum1.Text = testStep.Datum1;
            txtDatum2.Text = testStep.Datum2;
            txtDatum3.Text = testStep.Datum3;

            txtNotes.Text = testStep.Notes;

            _isLoading = false;
        }

        private void EnableControls()
        {
            if (_isEnablingControls)
            {
                return;
            }

            _isEnablingControls = true;

            // The fields form a chain: Tolerance2 needs Tolerance1, Datum2 needs Datum1, and
            // Datum3 needs an editable, non-empty Datum2. For example, Datum1 "A" with Datum2 ""
            // leaves Datum2 editable and Datum3 read-only.
            if (txtTolerance1.Text.Trim().Length == 0)
            {
                txtTolerance2.ReadOnly = true;
            }
            else
            {
                txtTolerance2.ReadOnly = false;
            }

            if (txtDatum1.Text.Trim().Length == 0)
            {
                txtDatum2.ReadOnly = true;
            }
            else
            {
                txtDatum2.ReadOnly = false;
            }

            // Reads the Datum2 ReadOnly flag set just above, so this check must stay after the
            // Datum2 step.
            if (txtDatum2.Text.Trim().Length == 0 || txtDatum2.ReadOnly)
            {
                txtDatum3.ReadOnly = true;
            }
            else
            {
                txtDatum3.ReadOnly = false;
            }

            _isEnablingControls = false;
        }

        private void UpdatePreview()
        {
            StringBuilder sbValue = new StringBuilder();

            // The preview is BorderStart, then the symbol, then a VerticalConnector and value for
            // each filled, editable field, then BorderEnd. For example, symbol "X" and Tolerance1
            // "0.1" with the rest empty gives BorderStart, ParseValue("X"), connector,
            // ParseValue("0.1"), BorderEnd.
            sbValue.Append(SymbolInfo.GetByType(EnumSymbolType.BorderStart).Value);

            // Symbol
            sbValue.Append(ParseValue(txtSymbol.Text));

            // Tolerance1
            if (!txtTolerance1.ReadOnly & !string.IsNullOrWhiteSpace(txtTolerance1.Text.Trim()))
            {
                sbValue.Append(SymbolInfo.GetByType(EnumSymbolType.VerticalConnector).Value);
                sbValue.Append(ParseValue(txtTolerance1.Text));
            }

            // Tolerance2
            if (!txtTolerance2.ReadOnly && !string.IsNullOrWhiteSpace(txtTolerance2.Text.Trim()))
            {
                sbValue.Append(SymbolInfo.GetByType(EnumSymbolType.VerticalConnector).Value);
                sbValue.Append(ParseValue(txtTolerance2.Text));
            }

            // Datum1
            if (!string.IsNullOrWhiteSpace(txtDatum1.Text.Trim()))
            {
                // Datum1 has no read-only check here; it is added whenever it is not blank.
                sbValue.Append(SymbolInfo.GetByType(EnumSymbolType.VerticalConnector).Value);
                sbValue.Append(ParseValue(txtDatum1.Text));
            }

            // Datum2
            if (!txtDatum2.ReadOnly && !string.IsNullOrWhiteSpace(txtDatum2.Text.Trim()))
            {
                sbValue.Append(SymbolInfo.GetByType(EnumSymbolType.VerticalConnector).Value);
                sbValue.Append(ParseValue(txtDatum2.Text));
            }

            // Datum3
            if (!txtDatum3.ReadOnly && !string.IsNullOrWhiteSpace(txtDatum3.Text.Trim()))
            {
                sbValue.Append(SymbolInfo.GetByType(EnumSymbolType.VerticalConnector).Value);
                sbValue.Append(ParseValue(txtDatum3.Text));
            }

            sbValue.Append(SymbolInfo.GetByType(EnumSymbolType.BorderEnd).Value);

            txtPreview.Text = sbValue.ToString();
        }

        private string ParseValue(string value)
        {
            // Blank input returns "", so an empty field adds no border characters.
            if (string.IsNullOrEmpty(value.Trim()))
            {
                return "";
            }

            StringBuilder sb = new StringBuilder();
            sb.Append(value);
            // Turns each placeholder of the GeometricToleranceStandard class into its symbol
            // value, so the placeholder that AddSymbol_Click writes shows as the symbol in the
            // preview.
            foreach (var symbol in SymbolInfo.GetByClass(EnumSymbolClass.GeometricToleranceStandard))
            {
                sb.Replace(symbol.Placeholder, symbol.Value);
            }

            StringBuilder sbResult = new StringBuilder();
            // Appends a BorderTopBottom value after every character, so "AB" becomes A, border, B,
            // border. The text is not trimmed, so leading and trailing spaces get borders too.
            foreach (char c in sb.ToString())
            {
                sbResult.Append(c);
                sbResult.Append(SymbolInfo.GetByType(EnumSymbolType.BorderTopBottom).Value);
            }

            return sbResult.ToString();
        }

        private void Notes_TextChanged(object sender, EventArgs e)
        {
            if (_isLoading)
            {
                return;
            }

            if (!(AfterDataChanged is null))
            {
                AfterDataChanged();
            }
        }

        private void Control_TextChanged(object sender, EventArgs e)
        {
            // EnableControls runs before UpdatePreview because the preview checks the ReadOnly
            // flags it sets. Both run even while loading so the preview matches the loaded data.
            EnableControls();
            UpdatePreview();

            if (_isLoading)
            {
                return;
            }

            if (!(AfterDataChanged is null))
            {
                AfterDataChanged();
            }
        }

        /// <summary>
        /// Lets the user select the geometric tolerance symbol
        /// </summary>
        private void AddSymbol_Click(object sender, EventArgs e)
        {
            // Only the placeholder is written to txtSymbol. Its TextChanged event then refreshes
            // the preview, where ParseValue turns the placeholder into the symbol.
            frmSelectSymbol symbolSelect = new frmSelectSymbol(_formSettings);
            symbolSelect.Init(SymbolInfo.GetByClass(EnumSymbolClass.GeometricToleranceStandard));

            if (symbolSelect.ShowDialog() == DialogResult.OK)
            {
                txtSymbol.Text = symbolSelect.SelectedSymbol.Placeholder;
            }
            symbolSelect.Dispose();
        }
        #endregion

        #region EventHandlers
        /// <summary>
        /// Raised when the Data has been changed in the UI
        /// </summary>
        public event AfterDataChangedHandler AfterDataChanged;
        public delegate void AfterDataChangedHandler();
        #endregion
    }
}
