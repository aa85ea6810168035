/*
 * Lets the user type a number and pick its unit from a list. Init fills the unit list, and
 * DisplayData then shows the current value and selects its unit, so Init has to run first for that
 * unit to be found. Each text change re-parses the value in the current culture to switch OK on or
 * off. ReferenceValue parses the text the same way and throws when it is not a number.
 */
using System.Collections.Generic;
using System.Globalization;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Forms;
using Talratra.Units;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// Dialog for the reference value of a deviation: a value and its unit. OK stays disabled
    /// while the value is not a number.
    /// </summary>
    public class frmReferenceValue : XtraFormExt
    {
        private readonly TextBox _value = new TextBox { Dock = DockStyle.Top, Name = "txtValue" };
        private readonly ComboBox _unit = new ComboBox { Dock = DockStyle.Top, DropDownStyle = ComboBoxStyle.DropDownList, Name = "cmbUnit" };
        private readonly Button _ok;

        public frmReferenceValue(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.ReferenceValue";
            base.InitializeComponent();
            var panel = new Panel { Padding = new Padding(8) };
            panel.Controls.Add(_unit);
            panel.Controls.Add(_value);
            _ok = DialogLayout.Build(this, "Reference value", panel, 300, 110);
            // The discarded parse result is only used to decide whether OK is enabled.
            _value.TextChanged += (s, e) => _ok.Enabled = double.TryParse(_value.Text, NumberStyles.Float, CultureInfo.CurrentCulture, out _);
        }

        public void Init(List<Unit> unitList)
        {
            // Clearing first makes a repeated Init replace the units instead of appending to them.
            _unit.Items.Clear();
            _unit.Items.AddRange(unitList.ToArray());
        }

        /// <summary>
        /// The value is shown with the given number of decimals.
        /// </summary>
        public void DisplayData(double currentValue, int currentPrecision, Unit currentUnit)
        {
            // For example, 2.5 with precision 3 shows "2.500", using the culture's decimal
            // separator. Setting the text also re-runs the OK check.
            _value.Text = currentValue.ToString("F" + currentPrecision, CultureInfo.CurrentCulture);
            // Only a unit added by Init can become selected here.
            _unit.SelectedItem = currentUnit;
        }

        public double ReferenceValue => double.Parse(_value.Text, NumberStyles.Float, CultureInfo.CurrentCulture);

        public Unit ReferenceUnit => _unit.SelectedItem as Unit;
    }
}
