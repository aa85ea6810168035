/*
 * Lets the user edit one table column's name, width, alignment and up to two value lines, then
 * hands the results back through read-only properties. The caller builds the form, calls Init with
 * a column, shows it, and reads ColumnName, ValueLine1, ValueLine2, ColumnWidth and
 * ColumnAlignment. In TestStep mode the value text boxes are read-only and show a display string.
 * The raw strings are then kept in _currentNativeValue1/2 and change only through the
 * frmTableValue dialog opened by the value buttons. Otherwise the text boxes are edited directly
 * and their text is returned.
 */
using Talratra.Testplan.Common.Tables.Settings;
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Tables.UI
{
    public partial class frmTableColumn : Talratra.Settings.Forms.XtraFormExt
    {
        /// <summary>
        /// Scales the number of pixels removed from the minimum height when the second value line
        /// is hidden; at 1.0 the 52 pixels are used unchanged.
        /// </summary>
        private const double SCALE_FACTOR = 1.0d;

        private SettingsHandler _tableSettingsHandler;
        private Forms.Settings.SettingsHandler _formSettings;
        /// <summary>
        /// Raw value strings taken from the column; in TestStep mode these, not the text box
        /// contents, are what ValueLine1 and ValueLine2 return.
        /// </summary>
        private string _currentNativeValue1 = "";
        private string _currentNativeValue2 = "";


        public frmTableColumn(Forms.Settings.SettingsHandler formSettings, SettingsHandler settingsHandler)
        {
            _formSettingsHandler = formSettings;

            // Create a window name for this window.
            // This window name is used to save the sizes and positions of WinForms windows.
            WINDOWNAME = "Testplan.TableColumn";

            // WINDOWNAME and _formSettingsHandler are assigned before the base initialization
            // runs, and the base initialization runs before this form's designer code.
            base.InitializeComponent();

            //This call is required by the Windows form designer.
            InitializeComponent();

            //Add any initialization after the InitializeComponent() call
            this.Icon = Testplan.Common.Properties.Resources.logo;
            _formSettings = formSettings;
            _tableSettingsHandler = settingsHandler;

            // In TestStep mode the boxes become read-only and the buttons are enabled, so the
            // dialog buttons are the only way to change a value; outside it the buttons are
            // disabled and typing is allowed.
            btnValue1.Enabled = _tableSettingsHandler.TestStepMode;
            btnValue2.Enabled = _tableSettingsHandler.TestStepMode;
            txtValue1.ReadOnly = _tableSettingsHandler.TestStepMode;
            txtValue2.ReadOnly = _tableSettingsHandler.TestStepMode;

            if (!_tableSettingsHandler.SupportValueLine2)
            {
                // Not supported by the table definition --> change controls
                lblValue2.Visible = false;
                txtValue2.Visible = false;
                btnValue2.Visible = false;

                // Fix size
                this.tlpMain.RowStyles[9].SizeType = SizeType.AutoSize;
                this.tlpMain.RowStyles[10].SizeType = SizeType.AutoSize;

                // Rows 9 and 10 hold lblValue2 and txtValue2/btnValue2, so auto-sizing them lets
                // the hidden row collapse. The minimum height shrinks by 52 * SCALE_FACTOR, so a
                // minimum of 300 becomes 248. The maximum height is pinned to that value and the
                // width is capped at 800, so the window can then only be resized sideways.
                MinimumSize = new System.Drawing.Size(MinimumSize.Width, (int)(MinimumSize.Height - (52 * SCALE_FACTOR)));
                MaximumSize = new System.Drawing.Size(800, MinimumSize.Height);
            }

            cmbAlignment.Properties.Items.AddRange(Testplan.Common.Tables.Settings.ColumnAlignmentInfo.GetList().ToArray());
            // Selects the first alignment as a default; Init then replaces it with the column's
            // own alignment.
            cmbAlignment.SelectedIndex = 0;


            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
            btnValue1.Click += BtnValue1_Click;
            btnValue2.Click += BtnValue2_Click;
        }

        /// <summary>
        /// Initialize the controls with the data of the column.
        /// </summary>
        public void Init(ColumnDefinitionInfo column)
        {
            this.txtName.Text = column.Name;
            this.txtValue1.Text = column.ValueLine1;
            this.txtValue2.Text = column.ValueLine2;
            this._currentNativeValue1 = column.ValueLine1;
            this._currentNativeValue2 = column.ValueLine2;

            if (_tableSettingsHandler.TestStepMode)
            {
                // Display the text representation in the TestStep mode.
                // The native text is stored in _currentNativeValue1 and _currentNativeValue2.
                this.txtValue1.Text = ValueHelper.ConvertToDisplayString(_currentNativeValue1);
                this.txtValue2.Text = ValueHelper.ConvertToDisplayString(_currentNativeValue2);
            }

            // Clamps the stored width into the spin editor's range of 1 to 1000 and cuts off any
            // fraction: 0 becomes 1, 2500 becomes 1000 and 120.7 becomes 120.
            numWidth.Value = Math.Min((decimal)(int)Math.Max((int)numWidth.Properties.MinValue, column.Width), numWidth.Properties.MaxValue);
            cmbAlignment.SelectedItem = ColumnAlignmentInfo.GetByType(column.Alignment);
        }

        public string ColumnName => this.txtName.Text;
        public string ValueLine1
        {
            get 
            {
                // Returns the raw string in TestStep mode, because the box then holds only its
                // display form; otherwise it returns whatever was typed.
                if (_tableSettingsHandler.TestStepMode)
                {
                    return _currentNativeValue1;
                }
                else
                {
                    return this.txtValue1.Text;
                }
            }
        }

        public string ValueLine2
        {
            get
            {
                if (_tableSettingsHandler.TestStepMode)
                {
                    return _currentNativeValue2;
                }
                else
                {
                    return this.txtValue2.Text;
                }
            }
        }
        public double ColumnWidth => (double)this.numWidth.Value;
        /// <summary>
        /// The as-cast yields null when nothing is selected, and reading AlignmentType then throws
        /// a NullReferenceException.
        /// </summary>
        public EnumColumnAlignment ColumnAlignment => (this.cmbAlignment.SelectedItem as ColumnAlignmentInfo).AlignmentType;




        private void BtnOK_Click(object sender, EventArgs e)
        {
            // Setting DialogResult before Close lets the caller's ShowDialog return OK so that the
            // caller can read the properties.
            this.DialogResult = DialogResult.OK;
            this.Close();
        }
        private void BtnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }
        private void BtnValue1_Click(object sender, EventArgs e)
        {
            // Opens a value editor on the raw string. Only on OK are both the raw string and its
            // display text replaced, so Cancel leaves the value unchanged.
            frmTableValue frm = new frmTableValue(_formSettings);
            frm.Init(_currentNativeValue1);

            if (frm.ShowDialog() == DialogResult.OK)
            {

                this._currentNativeValue1 = frm.ValueString;
                this.txtValue1.Text = ValueHelper.ConvertToDisplayString(_currentNativeValue1);
            }
        }
        private void BtnValue2_Click(object sender, EventArgs e)
        {
            // Uses the same flow as BtnValue1_Click, applied to the second value line.
            frmTableValue frm = new frmTableValue(_formSettings);
            frm.Init(_currentNativeValue2);

            if (frm.ShowDialog() == DialogResult.OK)
            {

                this._currentNativeValue2 = frm.ValueString;
                this.txtValue2.Text = ValueHelper.ConvertToDisplayString(_currentNativeValue2);
            }
        }
    }
}
