/*
 * Dialog for choosing a table definition and for deciding whether common tolerances are added and
 * from which tolerance class. The caller builds it, calls Init with the current choices and the
 * available definitions, shows it, and afterwards reads SelectedTableDefinition,
 * AddCommonTolerances and SelectedToleranceClass. Init gets the tolerance classes through a custom
 * settings handler looked up by name. It preselects the matching entries and falls back to the
 * first item. The check box handler enables the class combo and gives it a selection while the box
 * is checked, and disables and clears it otherwise.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Tables.Settings;
using System;
using System.Linq;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Tables.UI
{
    public partial class frmTableOptions : Talratra.Settings.Forms.XtraFormExt
    {

        /// <summary>
        /// Assigned in Init and used as the source of the tolerance class list; it is null until
        /// Init runs.
        /// </summary>
        private CommonTolerances.Settings.SettingsHandler _tolerancesSettingsHandler;
        public frmTableOptions(Forms.Settings.SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            // Create a window name for this window.
            // This window name is used to save the sizes and positions of WinForms windows.
            WINDOWNAME = "Testplan.TableOptions";

            base.InitializeComponent();

            //This call is required by the Windows form designer.
            InitializeComponent();

            //Add any initialization after the InitializeComponent() call
            this.Icon = Testplan.Common.Properties.Resources.logo;
            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
            chkAddTolerances.CheckedChanged += ChkAddTolerances_CheckedChanged;

        }

        public void Init(ISettingsHandler applicationSettingsHandler, bool addCommonTolerances, string selectedToleranceClass, string selectedTableDefinition, System.Collections.Generic.List<TableDefinitionInfo> tableDefinitions)
        {
            // The handler is looked up by name and cast directly, so a handler of another type
            // makes this throw an InvalidCastException.
            _tolerancesSettingsHandler = (CommonTolerances.Settings.SettingsHandler)applicationSettingsHandler.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler");


            //Fill Table Definition ComboBox
            this.cmbTableDefinition.Properties.Items.AddRange(tableDefinitions);
            // Matches TableID ignoring case, so "abc" selects a definition with the ID "ABC"; with
            // no match, the first definition is selected.
            var tmpSelectedTableDefinition = tableDefinitions.Where(d => string.Equals(selectedTableDefinition, d.TableID, StringComparison.OrdinalIgnoreCase)).FirstOrDefault();
            if (tmpSelectedTableDefinition != null)
            {
                cmbTableDefinition.SelectedItem = tmpSelectedTableDefinition;
            }
            else
            {
                cmbTableDefinition.SelectedIndex = 0;
            }

            //Fill Common Tolerances ComboBox
            this.cmbCommonTolerances.Properties.Items.AddRange(this._tolerancesSettingsHandler.CommonToleranceClasses);

            // The tolerance classes are added before Checked is set, so if setting it raises
            // CheckedChanged, the handler can fall back to index 0.
            chkAddTolerances.Checked = addCommonTolerances;
            if (chkAddTolerances.Checked)
            {
                //Fill Tolerance Class ComboBox
                var tmpSelectedToleranceClass = _tolerancesSettingsHandler.CommonToleranceClasses.Where(c => c.Name == selectedToleranceClass).FirstOrDefault();
                if (tmpSelectedToleranceClass == null)
                {
                    cmbCommonTolerances.SelectedIndex = 0;
                }
                else
                {
                    cmbCommonTolerances.SelectedItem = tmpSelectedToleranceClass;
                }
            }

        }
        /// <summary>
        /// Gets the SelectedTableDefinition selected in cmbTableDefinition.
        /// </summary>
        public TableDefinitionInfo SelectedTableDefinition => (TableDefinitionInfo)cmbTableDefinition.SelectedItem;
        /// <summary>
        /// Gets the ToleranceClas selected in cmbCommonTolerances.
        /// </summary>
        public ClassDefinition SelectedToleranceClass => (ClassDefinition)cmbCommonTolerances.SelectedItem;

        /// <summary>
        /// Gets if CommonTolerances should be Added.
        /// </summary>

        public bool AddCommonTolerances => chkAddTolerances.Checked;


        private void BtnOK_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.OK;
            // Setting DialogResult before Close lets ShowDialog report OK to the caller, which
            // then reads the selection properties.
            this.Close();
        }
        private void BtnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        private void ChkAddTolerances_CheckedChanged(object sender, EventArgs e)
        {
            if (chkAddTolerances.Checked)
            {
                cmbCommonTolerances.Enabled = true;
                if (cmbCommonTolerances.SelectedItem == null)
                {
                    cmbCommonTolerances.SelectedIndex = 0;
                }
            }
            else
            {
                cmbCommonTolerances.Enabled = false;
                // Clearing the selection makes SelectedToleranceClass return null while tolerances
                // are off. Checking the box again selects the first class, because SelectedItem is
                // then null.
                cmbCommonTolerances.SelectedItem = null;
            }
        }
    }
}
