/*
 * Options page that lists the calculation definitions of one export type at a time and lets them
 * be created, edited or deleted. Init gets the calculation and form settings handlers by name from
 * the common handler, fills the export-type combo and selects its first entry. That selection sets
 * the current export type and fills the list. The buttons change the in-memory Calculations list
 * through the frmCalculation dialog. Save persists that list only in admin mode, then resets
 * ExportTypeInfo's type list and raises SettingsChanged.
 */
using DevExpress.XtraEditors;
using Talratra.Testplan.Common.Calculations.Settings;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.Forms.Settings;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Talratra.Testplan.Common.Options;

namespace Talratra.Testplan.Common.Calculations.UI
{
    public partial class uctOptionsCalculations : UserControl, IOptionsControl
    {
        #region events

        public event SettingsChangedHandler SettingsChanged;
        #endregion

        #region private variables

        /// <summary>
        /// Kept so that NotifySettingsChanged can run Init again.
        /// </summary>
        private ISettingsHandler _commonSettingsHandler;
        /// <summary>
        /// Owns the Calculations list that the buttons change and Save persists. Init casts the
        /// handler found by name to this type.
        /// </summary>
        private Talratra.Testplan.Common.Calculations.Settings.SettingsHandler _calculationSettings;
        private Talratra.Testplan.Common.Forms.Settings.SettingsHandler _formSettingsHandler;
        /// <summary>
        /// Set only by the combo's selection. New calculations get this export type, and the list
        /// shows only calculations whose ExportType equals it by ==.
        /// </summary>
        private ExportTypeInfo _selectedExportType;
        /// <summary>
        /// Admin mode starts off; ChangeAdminMode sets it to the value it is passed.
        /// </summary>
        private bool _isAdminModeActive = false;

        #endregion

        #region properties

        public string DisplayName => Resources.Options_Section_Calculations;

        public bool RestartRequired => false;

        public bool SaveOnChange => true;
        #endregion


        #region constructors

        public uctOptionsCalculations()
        {
            InitializeComponent();
            lvCalculations.SelectedIndexChanged += LvCalculations_SelectedIndexChanged;
            cmbExportTypes.SelectedIndexChanged += CmbExportTypes_SelectedIndexChanged;
            btnNewCalculation.Click += BtnNewCalculation_Click;
            btnEditCalculation.Click += BtnEditCalculation_Click;
            btnDeleteCalculation.Click += BtnDeleteCalculation_Click;
        }

        /// <summary>
        /// Must run before any button or combo event, because those handlers use the settings
        /// handlers loaded here.
        /// </summary>
        public void Init(ISettingsHandler settingsHandler)
        {
            _commonSettingsHandler = settingsHandler;
            _calculationSettings = (Talratra.Testplan.Common.Calculations.Settings.SettingsHandler)_commonSettingsHandler.GetCustomSettingsHandlerByName("CalculationsSettingsHandler");
            _formSettingsHandler = (Talratra.Testplan.Common.Forms.Settings.SettingsHandler)_commonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler");

            cmbExportTypes.Properties.Items.Clear();
            cmbExportTypes.Properties.Items.AddRange(ExportTypeInfo.TypeList.ToArray());
            // Selecting the first entry raises SelectedIndexChanged, which sets
            // _selectedExportType and refills the list.
            cmbExportTypes.SelectedIndex = 0;
            // Reapplies the current mode so the button states match the refilled list.
            ChangeAdminMode(_isAdminModeActive);
        }

        #endregion

        #region public methods

        public void OnDisplayed()
        {
        }

        public void ChangeAdminMode(bool enabled)
        {
            _isAdminModeActive = enabled;
            UpdateButtonStatus();
        }

        public void Save()
        {
            // Outside admin mode nothing is written and SettingsChanged is not raised.
            if (!_isAdminModeActive) return;
            _calculationSettings.Save();
            ExportTypeInfo.ResetTypeList();
            SettingsChanged?.Invoke(EnumOptionChangedSource.Calculations);
        }

        #endregion

        #region public methods

        public void NotifySettingsChanged(EnumOptionChangedSource source)
        {
            // Only a TestStepProperties change reacts here. The calculations are saved and
            // reloaded without an admin-mode check, and Init then refills the combo and list from
            // the reloaded settings.
            if (new List<EnumOptionChangedSource> { EnumOptionChangedSource.TestStepProperties }.Contains(source))
            {
                _calculationSettings.Save();
                _calculationSettings.ReloadSettings();
                Init(_commonSettingsHandler);
            }
        }

        #endregion

        #region private methods

        private void BtnNewCalculation_Click(object sender, EventArgs e)
        {
            frmCalculation frm = new frmCalculation(_formSettingsHandler);
            // The dialog starts from the current export type, and on OK the new definition gets a
            // fresh Guid.
            frm.Init(_selectedExportType);
            if (frm.ShowDialog() == DialogResult.OK)
            {
                var calc = new CalculationDefinition();
                calc.Id = Guid.NewGuid();
                calc.ExportType = _selectedExportType;
                calc.Name = frm.CalculationName;
                calc.Formula = frm.Formula;
                calc.ResultType = frm.ResultType;
                // The same object goes into the settings list and the list box, so later edits
                // made through the list box change the stored definition.
                _calculationSettings.Calculations.Add(calc);
                lvCalculations.Items.Add(calc);
                // Selecting the new item raises SelectedIndexChanged, which updates the button
                // states.
                lvCalculations.SelectedItem = calc;
            }
            frm.Dispose();
        }

        private void BtnEditCalculation_Click(object sender, EventArgs e)
        {
            CalculationDefinition calc = lvCalculations.SelectedItem as CalculationDefinition;
            if (calc == null) return;

            frmCalculation frm = new frmCalculation(_formSettingsHandler);
            frm.Init(calc);
            if (frm.ShowDialog() == DialogResult.OK)
            {
                // Edits the selected object in place, so Cancel leaves it untouched and OK changes
                // the shared settings entry directly.
                calc.Name = frm.CalculationName;
                calc.Formula = frm.Formula;
                calc.ResultType = frm.ResultType;
            }
            frm.Dispose();

            // Redraws the list so that a changed Name, shown through ToString, appears.
            lvCalculations.Refresh();
        }

        private void BtnDeleteCalculation_Click(object sender, EventArgs e)
        {
            CalculationDefinition calc = lvCalculations.SelectedItem as CalculationDefinition;
            if (calc == null) return;

            if (XtraMessageBox.Show(Resources.Msg_DeleteCalculation,
                    Resources.Msg_TitleQuestion,
                    MessageBoxButtons.YesNo,
                    MessageBoxIcon.Question) == DialogResult.Yes)
            {
                // Removed from both the settings list and the list box; the change is stored only
                // when Save runs.
                _calculationSettings.Calculations.Remove(calc);
                lvCalculations.Items.Remove(calc);
            }
        }

        private void CmbExportTypes_SelectedIndexChanged(object sender, EventArgs e)
        {
            _selectedExportType = cmbExportTypes.SelectedItem as ExportTypeInfo;
            UpdateCalculationList();
        }

        private void LvCalculations_SelectedIndexChanged(object sender, EventArgs e)
        {
            UpdateButtonStatus();
        }

        private void UpdateCalculationList()
        {
            var calculations = _calculationSettings.Calculations.Where(c => c.ExportType == _selectedExportType).ToList();
            lvCalculations.Items.Clear();
            lvCalculations.Items.AddRange(calculations.ToArray());
        }
        private void UpdateButtonStatus()
        {
            btnNewCalculation.Enabled = _isAdminModeActive;
            // Edit and delete need admin mode and exactly one selected item.
            btnEditCalculation.Enabled = _isAdminModeActive && lvCalculations.SelectedItems.Count == 1;
            btnDeleteCalculation.Enabled = _isAdminModeActive && lvCalculations.SelectedItems.Count == 1;
        }
        #endregion
    }
}
