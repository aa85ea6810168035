/*
 * Lets the user map two kinds of items to JALNENOR values: export project parameters in the upper
 * grid, and the values of the test step type chosen in the combo box in the lower grid. Init pulls
 * three specific settings handlers out of the common handler, fills the combo and builds one
 * parameter mapping row per export parameter; each combo selection rebuilds the value grid. Edit
 * buttons open a dialog offering only values no row of the same grid already uses, then replace
 * the row's list, while delete buttons empty it. Edit and delete buttons are enabled only in admin
 * mode with a row selected.
 */
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using Talratra.Testplan.Common.JALNENOR;
using Talratra.Testplan.Common.Export.Settings.JALNENOR;
using Talratra.Testplan.Common.Options;
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.Properties;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Export.UI
{
    public partial class uctOptionsJALNENORMapping : UserControl, IOptionsControl
    {
        #region Fields

        /// <summary>
        /// Kept so NotifySettingsChanged can run Init again with the same handler.
        /// </summary>
        private ISettingsHandler _commonSettingsHandler = null;
        /// <summary>
        /// These three handlers are set only in Init, and every event handler below reads them, so
        /// Init has to run before the control is used.
        /// </summary>
        private Export.Settings.JALNENOR.SettingsHandler _jalneNorExportSettingsHandler;
        private Testplan.Common.Forms.Settings.SettingsHandler _formSettingsHandler;
        private Testplan.Common.Project.Settings.SettingsHandler _projectSettingsHandler;

        /// <summary>
        /// Admin mode starts off until it is switched on through ChangeAdminMode.
        /// </summary>
        private bool IsAdminModeActive = false;

        #endregion

        #region Constructor

        public uctOptionsJALNENORMapping()
        {
            InitializeComponent();

            // Handlers are attached after InitializeComponent because the controls exist only from
            // that point.
            btnEditMapping.Click += BtnEditMapping_Click;
            btnDeleteMapping.Click += BtnDeleteMapping_Click;
            btnEditParameterMapping.Click += BtnEditParameterMapping_Click;
            btnDeleteParameterMapping.Click += BtnDeleteParameterMapping_Click;

            cmbTestStepTypes.SelectedIndexChanged += CmbTestStepTypes_SelectedIndexChanged;

            gridViewMapping.FocusedRowObjectChanged += GridViewMapping_FocusedRowObjectChanged;
            gridViewParameterMapping.FocusedRowObjectChanged += GridViewParameterMapping_FocusedRowObjectChanged;

            gridViewMapping.CustomColumnDisplayText += GridViewMapping_CustomColumnDisplayText;
            gridViewParameterMapping.CustomColumnDisplayText += GridViewParameterMapping_CustomColumnDisplayText;

            splitterControl.SplitterMoved += SplitterControl_SplitterMoved;
        }

        #endregion

        #region Methods

        #region IOptionsControl members

        public event SettingsChangedHandler SettingsChanged;

        public void Init(ISettingsHandler settingsHandler)
        {
            _commonSettingsHandler = settingsHandler;
            _jalneNorExportSettingsHandler = (Export.Settings.JALNENOR.SettingsHandler)this._commonSettingsHandler.GetCustomSettingsHandlerByName("JALNENORExportSettingsHandler");
            _formSettingsHandler = (Testplan.Common.Forms.Settings.SettingsHandler)this._commonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler");
            _projectSettingsHandler = (Testplan.Common.Project.Settings.SettingsHandler)this._commonSettingsHandler.GetCustomSettingsHandlerByName("ProjectSettingsHandler");

            // fill lists
            cmbTestStepTypes.Properties.Items.Clear();
            // The items are ExportTypeInfo objects, which CmbTestStepTypes_SelectedIndexChanged
            // casts SelectedItem back to.
            cmbTestStepTypes.Properties.Items.AddRange(ExportTypeInfo.TypeList);

            // Going through -1 before 0 makes SelectedIndexChanged fire even if index 0 was
            // already selected, as on a repeated Init. The lower grid is then rebuilt from the
            // current settings; at -1 the handler returns early because nothing is selected.
            cmbTestStepTypes.SelectedIndex = -1;
            cmbTestStepTypes.SelectedIndex = 0;

            // Reapplies the current mode, so the buttons are re-enabled or disabled against the
            // rebuilt grids.
            ChangeAdminMode(this.IsAdminModeActive);

            // Only parameter definitions whose SourceType key is -1 get a row in the upper grid.
            var exportParameterDefinitions = _projectSettingsHandler.ParameterDefinitions.Where(p => p.SourceType.Key == -1);
            List<ParameterMappingDefinition> parameterMappings = new List<ParameterMappingDefinition>();
            foreach (var paramDef in exportParameterDefinitions)
            {
                // One mapping per parameter, in the order of the definitions.
                parameterMappings.Add(_jalneNorExportSettingsHandler.GetParameterMappingByParameter(paramDef));
            }

            // Restores the splitter from the same key that SplitterControl_SplitterMoved writes
            // to.
            splitterControl.SplitterPosition = _formSettingsHandler.LoadSplitterSettings("Testplan.OptionsJALNENORMapping.Splitter", 300);

            gridControlParameterMapping.DataSource = parameterMappings;
        }

        /// <summary>
        /// Gets the display name of the options section.
        /// </summary>
        public string DisplayName
        {
            get { return Testplan.Common.Properties.Resources.Options_Section_ExportJALNENORMapping; }
        }

        /// <summary>
        /// Gets whether the changed settings will take effect only after the Talratra.Testplan was restarted.
        /// </summary>
        public bool RestartRequired
        {
            // Mapping changes never ask for a restart.
            get { return false; }
        }

        /// <summary>
        /// Activate or deactivate the password protection if the mode is changed.
        /// </summary>
        public void ChangeAdminMode(bool enabled)
        {
            // The mode follows the value passed in.
            this.IsAdminModeActive = enabled;
            // Button states depend on the mode, so they are refreshed as soon as it changes.
            UpdateButtonStatus();
        }

        /// <summary>
        /// Saves the settings if the admin mode is active.
        /// </summary>
        public void Save()
        {
            // Outside admin mode nothing is written. The edit and delete buttons are disabled then
            // too, so no edits can be pending.
            if (!this.IsAdminModeActive)
            {
                return;
            }

            _jalneNorExportSettingsHandler.Save();
        }

        public void OnDisplayed()
        {

        }

        #endregion
        #region Events

        private void GridViewParameterMapping_FocusedRowObjectChanged(object sender, FocusedRowObjectChangedEventArgs e)
        {
            UpdateButtonStatus();
        }

        private void GridViewMapping_FocusedRowObjectChanged(object sender, FocusedRowObjectChangedEventArgs e)
        {
            UpdateButtonStatus();
        }

        private void CmbTestStepTypes_SelectedIndexChanged(object sender, EventArgs e)
        {
            // SelectedItem is null while Init briefly sets the index to -1.
            if (cmbTestStepTypes.SelectedItem == null)
            {
                return;
            }
            ExportTypeInfo q = cmbTestStepTypes.SelectedItem as ExportTypeInfo;

            List<MappingDefinition> valueMappings = new List<MappingDefinition>();
            foreach(var typeInfo in q.Values)
            {
                // One mapping row per value of the chosen type, kept in the type's order.
                valueMappings.Add(_jalneNorExportSettingsHandler.GetMappingByValue(typeInfo));
            }

            // A new list replaces the rows of the previously chosen type.
            gridControlMapping.DataSource = valueMappings;
        }

        private void BtnEditMapping_Click(object sender, EventArgs e)
        {
            // Takes the first selected row. This relies on UpdateButtonStatus keeping the button
            // disabled when nothing is selected.
            var focusedRowHandle = gridViewMapping.GetSelectedRows()[0];
            if (!(this.gridViewMapping.GetRow(focusedRowHandle) is MappingDefinition mappingToEdit))
            {
                return;
            }

            var valueList = new List<ValueInfo>();
            // The pool offered for value mappings is the characteristic value list.
            valueList = ValueInfo.CharacteristicValues;

            var usedValueList = new List<ValueInfo>();

            // Collects the values used by every row, the edited one included. Example: pool {A, B,
            // C, D}, row 1 maps A, and the edited row maps B; the dialog is offered C and D, while
            // the edited row's own B still reaches it through mappingToEdit.
            for (int rowHandle = 0; rowHandle < gridViewMapping.RowCount; rowHandle++)
            {
                var standardMapping = gridViewMapping.GetRow(rowHandle) as MappingDefinition;
                usedValueList.AddRange(standardMapping.JALNENORValues);
            }
            // Except also drops duplicate entries from the pool.
            var selectedValueList = valueList.Except(usedValueList).ToList();

            // JALNENOR mapping form
            var jalnenorMappingForm = new frmJALNENORMapping(_formSettingsHandler);
            jalnenorMappingForm.Init(mappingToEdit, selectedValueList);
            // Only OK replaces the row's values; any other result leaves the row as it was.
            if (jalnenorMappingForm.ShowDialog() == DialogResult.OK)
            {
                mappingToEdit.JALNENORValues.Clear();
                mappingToEdit.JALNENORValues.AddRange(jalnenorMappingForm.JALNENORValues);
                // Redraws the row so its JALNENORValuesString cell shows the new values.
                gridViewMapping.RefreshRow(focusedRowHandle);
            }
            // The dialog is disposed whatever the dialog result.
            jalnenorMappingForm.Dispose();
        }

        private void BtnDeleteMapping_Click(object sender, EventArgs e)
        {
            var focusedRowHandle = gridViewMapping.GetSelectedRows()[0];
            var mappingToEdit = this.gridViewMapping.GetRow(focusedRowHandle) as MappingDefinition;
            // An emptied list shows up through GridViewMapping_CustomColumnDisplayText as the
            // not-mapped text.
            mappingToEdit.JALNENORValues.Clear();

            this.gridViewMapping.RefreshRow(focusedRowHandle);
        }

        /// <summary>
        /// Tells the options host that this page takes part in save-on-change handling.
        /// </summary>
        public bool SaveOnChange => true;

        public void NotifySettingsChanged(EnumOptionChangedSource source)
        {
            // Only changes to calculations, test step properties or project parameter definitions
            // can alter the rows shown here; every other source is ignored.
            if (source != EnumOptionChangedSource.Calculations
                 && source != EnumOptionChangedSource.TestStepProperties
                 && source != EnumOptionChangedSource.ProjectParameterDefinitions)
            {
                return;
            }

            // Saving before the reload keeps the current edits, and this save runs whether or not
            // admin mode is active.
            _jalneNorExportSettingsHandler.Save();
            _jalneNorExportSettingsHandler.ReloadSettings();
            // Rebuilds both grids and the splitter from the reloaded settings.
            this.Init(_commonSettingsHandler);
        }

        private void BtnEditParameterMapping_Click(object sender, EventArgs e)
        {
            var focusedRowHandle = gridViewParameterMapping.GetSelectedRows()[0];
            if (!(this.gridViewParameterMapping.GetRow(focusedRowHandle) is ParameterMappingDefinition mappingToEdit))
            {
                return;
            }

            List<ValueInfo> valueList = new List<ValueInfo>();
            // Parameter mappings draw from the document value list rather than the characteristic
            // values.
            valueList = ValueInfo.DocumentValues;

            var usedValueList = new List<ValueInfo>();

            // As in BtnEditMapping_Click, values used by any parameter row are removed from the
            // values offered.
            for (int rowHandle = 0; rowHandle < gridViewParameterMapping.RowCount; rowHandle++)
            {
                var parameterMapping = gridViewParameterMapping.GetRow(rowHandle) as ParameterMappingDefinition;
                usedValueList.AddRange(parameterMapping.JALNENORValues);
            }
            var selectedValueList = valueList.Except(usedValueList).ToList();

            // JALNENOR mapping form
            var jalnenorParameterMappingForm = new frmJALNENORParameterMapping(_formSettingsHandler);
            jalnenorParameterMappingForm.Init(mappingToEdit, selectedValueList);
            if (jalnenorParameterMappingForm.ShowDialog() == DialogResult.OK)
            {
                mappingToEdit.JALNENORValues.Clear();
                // The parameter dialog returns its choice through ValueInfos.
                mappingToEdit.JALNENORValues.AddRange(jalnenorParameterMappingForm.ValueInfos);
                gridViewParameterMapping.RefreshRow(focusedRowHandle);
            }
            jalnenorParameterMappingForm.Dispose();
        }

        private void BtnDeleteParameterMapping_Click(object sender, EventArgs e)
        {
            var focusedRowHandle = gridViewParameterMapping.GetSelectedRows()[0];
            if (!(this.gridViewParameterMapping.GetRow(focusedRowHandle) is ParameterMappingDefinition mappingToEdit))
            {
                return;
            }

            // Clearing leaves the row in place but unmapped; the parameter itself is kept.
            mappingToEdit.JALNENORValues.Clear();
            gridViewParameterMapping.RefreshRow(focusedRowHandle);
        }


        private void GridViewParameterMapping_CustomColumnDisplayText(object sender, CustomColumnDisplayTextEventArgs e)
        {
            // Only the JALNENOR values column gets the placeholder; the parameter name column
            // shows its text unchanged.
            if(e.Column.Name != gcKeyParameter.Name)
            {
                return;
            }

            // An empty JALNENORValuesString means no value is mapped, so a placeholder text is shown
            // instead of a blank cell.
            if(string.IsNullOrEmpty(e.Value.ToString()))
            {
                e.DisplayText = Resources.Export_ValueNotMapped;
            }
        }

        private void GridViewMapping_CustomColumnDisplayText(object sender, CustomColumnDisplayTextEventArgs e)
        {
            // Same placeholder rule as for the parameter grid, applied to the value grid's
            // JALNENOR column.
            if (e.Column.Name != gcKey.Name)
            {
                return;
            }

            if (string.IsNullOrEmpty(e.Value.ToString()))
            {
                e.DisplayText = Resources.Export_ValueNotMapped;
            }
        }

        private void SplitterControl_SplitterMoved(object sender, EventArgs e)
        {
            // Saves every move, so the next Init restores this position.
            _formSettingsHandler.SaveSplitterSettings("Testplan.OptionsJALNENORMapping.Splitter", splitterControl.SplitterPosition);
        }

        #endregion

        private void UpdateButtonStatus()
        {
            // Edit and delete of a grid follow the same rule: admin mode on and at least one row
            // selected in that grid.
            bool rowSelected = gridViewMapping.SelectedRowsCount > 0;
            // The non-short-circuit & on two bools gives the same result as &&.
            btnEditMapping.Enabled = this.IsAdminModeActive & rowSelected;
            btnDeleteMapping.Enabled = this.IsAdminModeActive & rowSelected;
            // The flag is reused for the upper grid's pair of buttons.
            rowSelected = gridViewParameterMapping.SelectedRowsCount > 0;
            btnEditParameterMapping.Enabled = this.IsAdminModeActive & rowSelected;
            btnDeleteParameterMapping.Enabled = this.IsAdminModeActive & rowSelected;
        }

        #endregion
    }
}
