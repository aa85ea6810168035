/*
 * Shows the project's test steps in a uctTableView. The project is fetched anew through a callback
 * on every refresh. The expected order is constructor, Init, then DisplayData. Editing uses the
 * step number last reported by the table: EditSelectedTestStep finds that step, opens
 * frmEditTestStep, raises TestStepChanged after OK and then reloads the grid.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common;
using Talratra.Testplan.Common.Export.Settings;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.Common.TestStep.UI;
using Talratra.Testplan.SolidWorks.Properties;

namespace Talratra.Testplan.SolidWorks
{
    /// <summary>
    /// All test steps of the project in a grid. Edit opens the selected step in the edit dialog;
    /// after OK the step is handed on with TestStepChanged and the grid is reloaded.
    /// </summary>
    [ComVisible(false)]
    public class frmTableView : XtraFormExt
    {
        /// <summary>
        /// The callback receives the project field by reference, so whatever it assigns becomes the
        /// project this form shows and edits.
        /// </summary>
        public delegate void ProjectCallbackHandler(ref Common.Project.Project project);
        public delegate void TestStepChangedHandler(TestStepBase testStep);

        public event TestStepChangedHandler TestStepChanged;

        /// <summary>
        /// When true, the edit dialog is given only the steps on the same page as the edited step.
        /// </summary>
        private readonly bool _activeSheetOnly;
        private readonly uctTableView _tableView = new uctTableView { Dock = DockStyle.Fill };
        private readonly Button btnEdit = new Button { Text = "Edit", AutoSize = true };
        private readonly Button btnPrint = new Button { Text = "Print", AutoSize = true };
        private readonly Button btnClose = new Button { Text = "Close", AutoSize = true };
        private ProjectCallbackHandler _projectCallback;
        private SymbolDefinition _defaultSymbol;
        private List<SymbolDefinition> _symbols;
        private Common.Project.Project _project;
        /// <summary>
        /// Empty until the table reports a selection. TryParse fails on the empty string, so Edit
        /// does nothing before that.
        /// </summary>
        private string _selectedNumber = "";

        public frmTableView(Common.Forms.Settings.SettingsHandler formSettings, bool activeSheetOnly)
        {
            _formSettingsHandler = formSettings;
            _activeSheetOnly = activeSheetOnly;
            WINDOWNAME = "FormTableView";
            base.InitializeComponent();
            Text = Resources.Command_ShowTestSteps_Name;
            Icon = Resources.logo;
            ClientSize = new Size(900, 500);

            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, AutoSize = true };
            buttons.Controls.Add(btnClose);
            buttons.Controls.Add(btnPrint);
            buttons.Controls.Add(btnEdit);
            Controls.Add(_tableView);
            Controls.Add(buttons);
            CancelButton = btnClose;

            _tableView.SelectedTestStepChanged += number => _selectedNumber = number;
            btnEdit.Click += (s, e) => EditSelectedTestStep();
            btnPrint.Click += (s, e) => _tableView.Print();
            btnClose.Click += (s, e) => Close();
        }

        public void Init(ISettingsHandler settingsHandler, ExportOptionsSettings exportOptions)
        {
            // The cast holds because the constructor stored a
            // Common.Forms.Settings.SettingsHandler in this field.
            _tableView.InitTable(settingsHandler, exportOptions, (Common.Forms.Settings.SettingsHandler)_formSettingsHandler);
        }

        public void DisplayData(ProjectCallbackHandler projectCallback, SymbolDefinition defaultSymbol, List<SymbolDefinition> symbols)
        {
            _projectCallback = projectCallback;
            _defaultSymbol = defaultSymbol;
            _symbols = symbols;
            RefreshData();
        }

        private void RefreshData()
        {
            // The callback runs on every refresh, so changes made to the project elsewhere appear
            // after a reload.
            _projectCallback(ref _project);
            _tableView.RefreshData(_project, _defaultSymbol);
        }

        /// <summary>
        /// The selected row gives the step's number; nothing happens without a selection.
        /// </summary>
        private void EditSelectedTestStep()
        {
            if (!int.TryParse(_selectedNumber, out int number))
            {
                return;
            }

            // Matches on the number. If no step has that number, for example after a reload, the
            // edit is dropped.
            var testStep = _project.TestSteps.FirstOrDefault(t => t.Number == number);
            if (testStep == null)
            {
                return;
            }

            var settings = new TestStepEditSettings
            {
                AlwaysEnableCancelButton = true,
                NumberFieldActive = true,
                ActiveSheetOnly = _activeSheetOnly
            };
            // For example, if the edited step is on page 2, the dialog sees only the page-2 steps.
            var steps = _activeSheetOnly ? _project.TestSteps.Where(t => t.Page == testStep.Page).ToList() : _project.TestSteps.ToList();
            var dialog = new frmEditTestStep(settings, (Common.Forms.Settings.SettingsHandler)_formSettingsHandler);
            dialog.DisplayData(testStep, testStep.Copy(), false, _project, steps, _defaultSymbol, _symbols);
            if (dialog.ShowDialog(this) != DialogResult.OK)
            {
                return;
            }

            // Handlers receive the step object found in the project. The reload that follows shows
            // whatever the handler changed.
            TestStepChanged?.Invoke(testStep);
            RefreshData();
        }
    }
}
