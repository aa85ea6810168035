/*
 * Shows export errors in a details list view with three columns. Init replaces the current rows
 * with one row per ExportError, in the order given, built from its number, element type and
 * message.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Forms;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common
{
    /// <summary>
    /// Lists the test steps that failed in an export: number, element type and message.
    /// </summary>
    public class frmExportErrors : XtraFormExt
    {
        private readonly ListView _errors = new ListView { View = View.Details, FullRowSelect = true, Name = "lvErrors" };

        public frmExportErrors(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.ExportErrors";
            base.InitializeComponent();
            _errors.Columns.Add("No.", 60);
            _errors.Columns.Add(Properties.Resources.ExportValue_TestStepType, 140);
            _errors.Columns.Add(Properties.Resources.Msg_TitleError, 360);
            DialogLayout.Build(this, Properties.Resources.Msg_ExportError, _errors, 580, 300);
        }

        public void Init(List<ExportError> exportErrors)
        {
            _errors.Items.Clear();
            // The first string of each item is its row text and the next two are its sub-items, so
            // their order must match the column order set in the constructor.
            exportErrors.ForEach(e => _errors.Items.Add(new ListViewItem(new[] { e.Number, e.ElementType, e.Message })));
        }
    }
}
