/*
 * Lists the JALNENOR validation findings of a SaveResult, one row per finding, with a severity
 * column and a message column. DialogLayout.Build lays out the list and adds the OK and Cancel
 * row.
 */
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Forms;
using Talratra.Testplan.Common.JALNENOR;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.Export
{
    /// <summary>
    /// Shows the findings of the JALNENOR check: each error or warning with its message.
    /// </summary>
    public class frmJalnenorValidationResult : XtraFormExt
    {
        /// <summary>
        /// Details view is needed for the two columns to show, and FullRowSelect highlights the
        /// whole row.
        /// </summary>
        private readonly ListView _results = new ListView { View = View.Details, FullRowSelect = true, Name = "lvResults" };

        public frmJalnenorValidationResult(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.JALNENORValidation";
            base.InitializeComponent();
            // The untitled 90-pixel first column holds the severity text.
            _results.Columns.Add("", 90);
            _results.Columns.Add(Properties.Resources.Msg_TitleInfo, 480);
            DialogLayout.Build(this, "JALNENOR", _results, 600, 320);
        }

        public void Init(SaveResult result)
        {
            // Cleared first, so calling Init again replaces the rows rather than appending to
            // them.
            _results.Items.Clear();
            foreach (JALNENOR.ValidationResult v in result.ValidationResults)
            {
                // Any type other than Error is shown with the warning text.
                string type = v.ErrorType == EnumValidationErrorType.Error ? Properties.Resources.JALNENOR_ErrorType_Error : Properties.Resources.JALNENOR_ErrorType_Warning;
                _results.Items.Add(new ListViewItem(new[] { type, v.Message }));
            }
        }
    }
}
