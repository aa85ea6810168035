/*
 * Modal dialog that edits a precision and its deviation. The caller calls Init, shows the dialog
 * and reads Precision and Deviation once it returns OK.
 */
using System;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.CommonTolerances.UI
{
    public partial class frmEditPrecisionRow : Talratra.Settings.Forms.XtraFormExt
    {
        public frmEditPrecisionRow (Talratra.Testplan.Common.Forms.Settings.SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;

            WINDOWNAME = @"Testplan.EditPrecisionRow";
            
            base.InitializeComponent();
            InitializeComponent();

            Icon = Testplan.Common.Properties.Resources.logo;

            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
        }

        /// <summary>
        /// The precision spin editor is set up for integers from 0 to 10000, so the cast to int
        /// keeps the whole value.
        /// </summary>
        public int Precision
        {
            get { return (int) numPrecision.Value; }
        }

        public double Deviation
        {
            get { return (double) numDeviation.Value; }
        }

        /// <summary>
        /// Converting the double to decimal throws OverflowException for NaN, infinities or values
        /// outside the decimal range.
        /// </summary>
        public void Init ( int precision, double deviation )
        {
            numPrecision.Value = precision;
            numDeviation.Value = (decimal) deviation;
        }

        #region Event Handling: GUI

        /// <summary>
        /// Setting DialogResult before Close makes the modal call return OK. Cancel below does the
        /// same with Cancel.
        /// </summary>
        private void BtnOK_Click ( object sender, EventArgs e )
        {
            DialogResult = System.Windows.Forms.DialogResult.OK;
            Close();
        }

        private void BtnCancel_Click ( object sender, EventArgs e )
        {
            DialogResult = System.Windows.Forms.DialogResult.Cancel;
            Close();
        }

        #endregion
    }
}
