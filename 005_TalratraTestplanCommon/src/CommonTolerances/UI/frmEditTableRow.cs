/*
 * Dialog that edits one tolerance table row made of a minimum, a maximum and a deviation. The
 * caller loads values with Init, shows the form, and on OK reads them back through the three
 * read-only properties. Values are converted between double for callers and decimal for the spin
 * editors.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using System;
using System.Windows.Forms;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.CommonTolerances.UI
{
    public partial class frmEditTableRow : Talratra.Settings.Forms.XtraFormExt
    {
        public frmEditTableRow(SettingsHandler formSettings) : base()
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.EditTableRow";

            // Init control groups
            base.InitializeComponent();
            this.InitializeComponent();

            // Set test system logo
            this.Icon = Resources.logo;

            // Events
            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
        }

        #region --- Properties ---
        /// <summary>
        /// Example: a spin value of 0.5m comes back as 0.5. The Value setter is not exposed, so
        /// Init is the only way to load values.
        /// </summary>
        public Double MinValue
        {
            get { return (Double)numMinValue.Value; }
        }

        public Double MaxValue
        {
            get { return (Double)numMaxValue.Value; }
        }

        public Double Deviation
        {
            get { return (Double)numDeviation.Value; }
        }
        #endregion

        public void Init(Double minValue, Double maxValue, Double deviation)
        {
            // The explicit double-to-decimal cast throws OverflowException for NaN, infinity or
            // values outside the decimal range.
            numMinValue.Value = (decimal)minValue;
            numMaxValue.Value = (decimal)maxValue;
            numDeviation.Value = (decimal)deviation;
        }

        #region --- Events ---
        private void BtnOK_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        #endregion
    }
}
