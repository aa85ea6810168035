/*
 * Shows a project's test step data in a read-only DevExpress grid, with a combo box that picks a
 * common tolerance class. InitTable must run first: it resolves the settings handlers, fills the
 * combo, builds the DataTable schema (NUMBER, MULTINUMBER, one string column per export column
 * ordered by Position, then STYLE) with matching grid columns, and restores the saved grid layout.
 * RefreshData copies the combo choice into the shared export options, refills the rows from the
 * project and reselects the previous step; a combo change re-runs it with the last project and
 * style. Focus and filter changes publish the selected NUMBER through SelectedTestStepChanged, and
 * the _onInit and _onRefresh flags keep setup and reloads from publishing or saving the layout.
 */
using System;
using System.Collections.Generic;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Export.Settings;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.Properties;
using System.Data;
using DevExpress.Data;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraPrinting;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestplanTypes;

namespace Talratra.Testplan.Common.TestStep.UI
{
    public partial class uctTableView : UserControl
    {
        /// <summary>
        /// Receives the NUMBER text of the first selected row, or an empty string when no row is
        /// selected.
        /// </summary>
        public delegate void SelectedTestStepChangedHandler(string number);
        public event SelectedTestStepChangedHandler SelectedTestStepChanged;

        private Talratra.Testplan.Common.Export.Settings.SettingsHandler _exportSettings;
        /// <summary>
        /// Passed to GetTestStepData; RefreshData overwrites its tolerance fields from the combo
        /// each time, so after InitTable the combo selection wins over the stored settings.
        /// </summary>
        private ExportOptions _defaultExportOptions;
        private Talratra.Testplan.Common.CommonTolerances.Settings.SettingsHandler _commonTolerancesSettings;
        private ISettingsHandler _commonSettings;
        private Talratra.Testplan.Common.Forms.Settings.SettingsHandler _formSettings;
        private Talratra.Testplan.Common.Project.Project _currentProject;

        /// <summary>
        /// NUMBER and MULTINUMBER are the first data columns, so each row array from
        /// GetTestStepData must supply those two values before the export column values.
        /// </summary>
        private DataColumn _numberColumn;
        private DataColumn _multiNumberColumn;
        private DataColumn _styleColumn;
        private DataTable _dataTable = new DataTable();
        private SymbolDefinition _defaultSymbolStyle;
        /// <summary>
        /// The last published selection, kept so RefreshData can reselect the same step; both are
        /// null until a selection has been published.
        /// </summary>
        private string _currentNumber;
        private string _currentMultiNumber;
        /// <summary>
        /// Both start true, so nothing is published before InitTable and the first RefreshData
        /// complete, and no layout is saved before InitTable finishes.
        /// </summary>
        private bool _onInit = true;
		private bool _onRefresh = true;
        private string _gridSettingsFileName;

        public uctTableView()
        {
            InitializeComponent();
            gridMainView.Layout += new EventHandler(gridMainView_Layout);
            gridMainView.FocusedRowChanged += new FocusedRowChangedEventHandler(gridMainView_FocusedRowChanged);
            gridMainView.ColumnFilterChanged += new EventHandler(gridMainView_ColumnFilterChanged);

            cmbCommonTolerances.SelectedIndexChanged += new EventHandler(CmbCommonTolerances_SelectedIndexChanged);
        }


        private void CmbCommonTolerances_SelectedIndexChanged(object sender, EventArgs e)
        {
            // InitTable fills and sets the combo itself; this guard keeps those programmatic
            // changes from reloading data with a project that is not yet known.
            if (!_onInit)
            {
                RefreshData(_currentProject, _defaultSymbolStyle);
            }
        } 


        private void gridMainView_Layout(object sender, EventArgs e)
        {
            // SaveGridSettings skips writing while _onInit is set, so restoring the layout during
            // InitTable does not write the file back.
            SaveGridSettings();
        }

        private void gridMainView_ColumnFilterChanged(object sender, EventArgs e)
        {
            UpdateSelectedTestStep();
        }

        private void gridMainView_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            UpdateSelectedTestStep();
        }

		public void InitTable(ISettingsHandler commonSettings, ExportOptionsSettings exportOptionsSettings, 
                                Talratra.Testplan.Common.Forms.Settings.SettingsHandler formSettings)
        {
            // Set again because InitTable can run more than once, and the combo and column
            // rebuilding below raise events that must stay silent.
            _onInit = true;
            _formSettings = formSettings;
            _commonSettings = commonSettings;
            _commonTolerancesSettings = _commonSettings.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler") as Talratra.Testplan.Common.CommonTolerances.Settings.SettingsHandler;
            _exportSettings = _commonSettings.GetCustomSettingsHandlerByName("ExportSettingsHandler") as Talratra.Testplan.Common.Export.Settings.SettingsHandler;
            _defaultExportOptions = exportOptionsSettings.ToExportOptions(_commonSettings.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler") as Talratra.Testplan.Common.CommonTolerances.Settings.SettingsHandler);
            // The grid layout is kept in a fixed file name under the export settings' common path.
            _gridSettingsFileName = Path.Combine(_exportSettings.CommonSettingsPath, "tableview.settings");

            cmbCommonTolerances.Properties.Items.Clear();
            // Index 0 is the 'none' entry; RefreshData treats index 0 as using no common
            // tolerance.
            cmbCommonTolerances.Properties.Items.Add(Resources.Grid_CommonTolerance_None);
            cmbCommonTolerances.Properties.Items.AddRange(_commonTolerancesSettings.CommonToleranceClasses);

            // With no tolerance classes, 'none' is the only entry and is selected.
            if (cmbCommonTolerances.Properties.Items.Count == 1)
            {
                cmbCommonTolerances.SelectedIndex = 0;
            }
            // Preselects the stored tolerance class only when the export options enable common
            // tolerances; otherwise 'none' is selected.
            if (_defaultExportOptions.AddCommonTolerances)
            {
                cmbCommonTolerances.SelectedItem = _defaultExportOptions.ToleranceClass;
            }
            else
            {
                cmbCommonTolerances.SelectedIndex = 0;
            }

            // Both column sets are cleared so a repeated InitTable rebuilds from the current
            // export settings instead of appending.
            gridMainView.Columns.Clear();
            _dataTable.Columns.Clear();
            _numberColumn = new DataColumn();
            _numberColumn.DataType = System.Type.GetType("System.String");
            _numberColumn.ColumnName = "NUMBER";
            _dataTable.Columns.Add(_numberColumn);
            _multiNumberColumn = new DataColumn();
            _multiNumberColumn.DataType = System.Type.GetType("System.String");
            _multiNumberColumn.ColumnName = "MULTINUMBER";
            _dataTable.Columns.Add(_multiNumberColumn);

            // Each export column gets a grid column and a string DataColumn that share
            // InternalName, so the grid binds the column by FieldName.
            foreach (var column in _exportSettings.Columns.OrderBy(c => c.Position))
            {
                var newColumn = new GridColumn();
                newColumn.Caption = column.Name;
                newColumn.Name = column.InternalName;
                newColumn.FieldName = column.InternalName;
                newColumn.OptionsColumn.ReadOnly = true;
                newColumn.OptionsColumn.AllowEdit = false;
                newColumn.UnboundType = UnboundColumnType.Bound;
                gridMainView.Columns.Add(newColumn);
                newColumn.Visible = true;

                var internColumn = new DataColumn();
                internColumn.DataType = System.Type.GetType("System.String");
                internColumn.ColumnName = column.InternalName;
                _dataTable.Columns.Add(internColumn);
            }

            
            // STYLE is the last data column and receives the style value that RefreshData appends
            // to every row; unlike the export columns, its grid column is not set Visible here.
            _styleColumn = new DataColumn();
            _styleColumn.DataType = System.Type.GetType("System.String");
            _styleColumn.ColumnName = "STYLE";
            _dataTable.Columns.Add(_styleColumn);
            var newInfoColumn = new GridColumn();
            newInfoColumn.Caption = "Style";
            newInfoColumn.Name = _styleColumn.ColumnName;
            newInfoColumn.FieldName = _styleColumn.ColumnName;
            newInfoColumn.OptionsColumn.ReadOnly = true;
            newInfoColumn.OptionsColumn.AllowEdit = false;
            newInfoColumn.UnboundType = UnboundColumnType.Bound;
            gridMainView.Columns.Add(newInfoColumn);
            
            // Restored only after all columns exist, so the saved layout maps onto them.
            RestoreGridSettings();
            _onInit = false;
        }

        public void RefreshData(Talratra.Testplan.Common.Project.Project currentProject, SymbolDefinition defaultSymbolStyle)
        {
            _currentProject = currentProject;
            _defaultSymbolStyle = defaultSymbolStyle;

            // Any item other than 'none' is cast to ClassDefinition; if the cast fails,
            // ToleranceClass is null while AddCommonTolerances stays true.
            if (cmbCommonTolerances.SelectedIndex == 0)
            {
                _defaultExportOptions.AddCommonTolerances = false;
                _defaultExportOptions.ToleranceClass = null;
            }
            else
            {
                _defaultExportOptions.AddCommonTolerances = true;
                _defaultExportOptions.ToleranceClass = cmbCommonTolerances.SelectedItem as ClassDefinition;
            }

            // Suppresses selection publishing while the rows are cleared and refilled.
            _onRefresh = true;
			// A null project keeps the previous rows and data source, but the tolerance options
			// and the stored project are still updated.
			if (currentProject != null)
            {
                _dataTable.Rows.Clear();
                foreach (var row in currentProject.GetTestStepData(_defaultExportOptions, _exportSettings, true))
                {
                    List<string> values = row.ToList();
                    // The default style applies unless the first value parses as an integer naming
                    // a test step that has its own stamp style; for example, "12" with step 12
                    // carrying a stamp style yields that style's name, and a non-numeric value
                    // keeps the default.
                    string style = _defaultSymbolStyle.DisplayName;
                    int intNumber;
                    if (int.TryParse(values[0], out intNumber))
                    {
                        var currentTestStep = currentProject.TestSteps.FirstOrDefault(t => t.Number == intNumber);
                        if (currentTestStep != null && currentTestStep.StampStyle != null)
                        {
                            style = currentTestStep.StampStyle.DisplayName;
                        }
                    }

                    // Appended last so that it lands in STYLE, because Rows.Add assigns values by
                    // position.
                    values.Add(style);
                    _dataTable.Rows.Add(values.ToArray());
                }

                gridTestSteps.DataSource = _dataTable;

            }
            _onRefresh = false;
            // Runs even for a null project, reselecting among the rows that remain.
            RestoreSelection(_currentMultiNumber, _currentNumber);
        }

        private void RestoreGridSettings()
        {
            if (File.Exists(_gridSettingsFileName))
            {
                gridMainView.RestoreLayoutFromXml(_gridSettingsFileName);
            }
        }

        private void SaveGridSettings()
        {
            if (_onInit) return;
            gridMainView.SaveLayoutToXml(_gridSettingsFileName);
        }

        /// <summary>
        /// Try to find the row with the given multi-/teststep number and select it.
        /// If no matching row was found, than select the first possible row
        /// </summary>
        /// <param name="currentMultiNumber">The multi-/teststepnumber which should be selected.</param>
        /// <param name="currentNumber">The teststepnumber which should be selected.</param>
        private void RestoreSelection(string currentMultiNumber, string currentNumber)
        {
            int selectionIndex = -1;
            DataRow foundRow = null;
            // An empty MULTINUMBER means the last selection was empty, so the search is skipped
            // and the first row is used; a null value still searches, for an empty value.
            if (currentMultiNumber != "")
            {
                foundRow = _dataTable.Select("MULTINUMBER = '" + EscapeFilterValue(currentMultiNumber) + "'").FirstOrDefault();
                if (foundRow == null)
                {
                    // Falls back to the first row with the same NUMBER when the exact MULTINUMBER
                    // row is gone.
                    foundRow = _dataTable.Select("NUMBER = '" + EscapeFilterValue(currentNumber) + "'").FirstOrDefault();

                }
                if (foundRow != null)
                {
                    // Converts the row's DataTable index into a grid row handle, which can differ
                    // once the grid is sorted or filtered.
                    selectionIndex = gridMainView.GetRowHandle(_dataTable.Rows.IndexOf(foundRow));
                }
            }

            if (_dataTable.Rows.Count >= 0)
            {
                // No match (-1) is clamped to handle 0, the first row.
                selectionIndex = Math.Max(selectionIndex, 0);
                gridMainView.SelectRow(selectionIndex);
                gridMainView.FocusedRowHandle = selectionIndex;
            }

            // A found row is published by the focus change above. Without one (no selection yet,
            // or the selected step is gone) the focus may not change, so the event is raised here
            // to publish the first row.
            if (foundRow == null)
            {
                UpdateSelectedTestStep();
            }


        }

        /// <summary>
        /// Doubles single quotes, the escape for string literals in DataTable.Select expressions,
        /// so "a'b" becomes "a''b"; null becomes an empty string.
        /// </summary>
        private static string EscapeFilterValue(string value)
        {
            return value == null ? "" : value.Replace("'", "''");
        }

        private void UpdateSelectedTestStep()
        {
			// Returns early during setup and reloads, so SelectRow and focus changes from
			// RestoreSelection publish only through the explicit call at its end.
			if (_onRefresh || _onInit) return;
				
				
            _currentNumber = "";
            _currentMultiNumber = "";
            if (gridMainView.SelectedRowsCount > 0)
            {
                // Only the first selected row handle is read.
                int selectedRowHandle = gridMainView.GetSelectedRows()[0];
                DataRowView currentRow = gridMainView.GetRow(selectedRowHandle) as DataRowView;
                // Stored so the next RefreshData can reselect this row.
                _currentNumber = currentRow.Row[_numberColumn.ColumnName].ToString();
                _currentMultiNumber = currentRow.Row[_multiNumberColumn.ColumnName].ToString();
            }

            // Also fires when nothing is selected, passing an empty number.
            if (SelectedTestStepChanged != null)
            {
                SelectedTestStepChanged(_currentNumber);
            }
        }

        public void Print()
        {
            gridMainView.BeginUpdate();
            //make a backup of the layout,...
            using (Stream currentLayout = new MemoryStream())
            {
                // Snapshot taken before BestFitColumns, so the user's column widths come back
                // after the preview.
                gridMainView.SaveLayoutToStream(currentLayout);

                //...change it temporary, to obtain the optimal print output
                gridMainView.BestFitColumns();


                //create preview for landscape, witzh best-fitted columns
                PrintingSystem ps = new PrintingSystem();
                // The link renders the grid control onto landscape pages of the printing system.
                PrintableComponentLink pcl = new PrintableComponentLink();
                ps.Links.Add(pcl);
                pcl.Landscape = true;

                pcl.Component = gridTestSteps;
                pcl.CreateDocument();

                frmPrintPreview fpp = new frmPrintPreview(_formSettings);
                fpp.Init(ps);
                // Modal, so the layout restore below runs only after the preview is closed.
                fpp.ShowDialog();

                //...and restore the backup after preview
                currentLayout.Seek(0, SeekOrigin.Begin);
                // Saving left the stream position at its end, so it is rewound before the layout
                // is read back.
                gridMainView.RestoreLayoutFromStream(currentLayout);
            }
            gridMainView.EndUpdate();
        }
    }
}
