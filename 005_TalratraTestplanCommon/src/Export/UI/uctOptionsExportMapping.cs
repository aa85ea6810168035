/*
 * Provides an options page for editing the list of export columns and for assigning each value of
 * a test step type to one of those columns. Init gets the export and form settings handlers from
 * the common handler by name. It then fills the list box from the stored columns and the combo box
 * from the type list. Selecting a type rebuilds the grid from one mapping per value of that type.
 * Column and mapping edits change the ColumnDefinition and MappingDefinition objects shown in the
 * list box and grid. Save copies the list box order back into the handler, and UpdateButtonStatus
 * gates all seven buttons on admin mode and the current selection.
 */
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using Talratra.Testplan.Common.Export.Settings;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Options;
using Talratra.Testplan.Common.Properties;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using static Talratra.Testplan.Common.Export.Settings.MappingDefinition;
using SettingsHandler = Talratra.Testplan.Common.Export.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.Export.UI
{
    public partial class uctOptionsExportMapping : UserControl, IOptionsControl
    {
        /// <summary>
        /// Handler which is used to save and load settings.
        /// </summary>
        private ISettingsHandler _commonSettingsHandler;

        /// <summary>
        /// Handler for export settings (per test plan).
        /// </summary>
        private SettingsHandler _exportSettingsHandler;

        /// <summary>
        /// Handler for form settings.
        /// </summary>
        private Forms.Settings.SettingsHandler _formSettingsHandler;

        /// <summary>
        /// Store current select mapping definition.
        /// </summary>
        private MappingDefinition _selectedDefinition;

        /// <summary>
        /// Saves if Admin Mode is active.
        /// </summary>
        private bool _isAdminModeActive = false;

        public delegate void SettingsChangedEventHandler(EnumOptionChangedSource source);
        public event SettingsChangedHandler SettingsChanged;

        public uctOptionsExportMapping()
        {
            InitializeComponent();

            // The buttons do nothing themselves until UpdateButtonStatus enables them, which
            // requires admin mode.
            btnNewColumn.Click += BtnNewColumn_Click;
            btnEditColumn.Click += BtnEditColumn_Click;
            btnDeleteColumn.Click += BtnDeleteColumn_Click;
            btnMoveUp.Click += BtnMoveUp_Click;
            btnMoveDown.Click += BtnMoveDown_Click;

            lbColumns.SelectedIndexChanged += LbColumns_SelectedIndexChanged;
            gridViewMapping.FocusedRowObjectChanged += GridViewMapping_FocusedRowObjectChanged;
            cmbTestStepTypes.SelectedIndexChanged += CmbTestStepTypes_SelectedIndexChanged;

            btnEditMapping.Click += BtnEditMapping_Click;
            btnDeleteMapping.Click += BtnDeleteMapping_Click;

            gridViewMapping.CustomColumnDisplayText += GridViewMapping_CustomColumnDisplayText;

            this.splitterControl.SplitterMoved += SplitterControl_SplitterMoved;
        }

        /// <summary>
        /// Init can run more than once, since NotifySettingsChanged calls it again, so both lists
        /// are cleared before they are filled. Each cast throws if the named handler is of another
        /// type.
        /// </summary>
        public void Init(ISettingsHandler settingsHandler)
        {
            _commonSettingsHandler = settingsHandler;
            _exportSettingsHandler = (SettingsHandler)_commonSettingsHandler.GetCustomSettingsHandlerByName("ExportSettingsHandler");
            _formSettingsHandler = (Forms.Settings.SettingsHandler)_commonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler");

            // The same key is written by SplitterControl_SplitterMoved, and 300 is passed along
            // with the key for the lookup.
            this.splitterControl.SplitterPosition = _formSettingsHandler.LoadSplitterSettings("Testplan.OptionsExportMapping.Splitter", 300);

            lbColumns.Items.Clear();
            lbColumns.Items.AddRange(_exportSettingsHandler.Columns.ToArray());

            cmbTestStepTypes.Properties.Items.Clear();
            cmbTestStepTypes.Properties.Items.AddRange(ExportTypeInfo.TypeList.ToArray());
            // Going to -1 first makes the change to 0 a real index change, so SelectedIndexChanged
            // fires and the grid is rebuilt even when index 0 was already selected before a
            // repeated Init.
            cmbTestStepTypes.SelectedIndex = -1;
            cmbTestStepTypes.SelectedIndex = 0;

            // This reapplies the stored flag so the buttons match the refilled lists; on a first
            // Init the flag is false and all buttons end up disabled.
            ChangeAdminMode(_isAdminModeActive);
        }

        /// <summary>
        /// Outside admin mode nothing is written, because the buttons that change columns are
        /// disabled there.
        /// </summary>
        public void Save()
        {
            if (!_isAdminModeActive) return;

            _exportSettingsHandler.Columns.Clear();
            // The handler's column list is rebuilt in list box order, and each position becomes
            // its index; three items become positions 0, 1 and 2, whatever positions they had
            // before.
            for (int i = 0; i <= lbColumns.Items.Count - 1; i++)
            {
                var column = lbColumns.GetItem(i) as ColumnDefinition;
                column.Position = i;

                _exportSettingsHandler.Columns.Add(column);
            }

            // The handler is persisted once, after the whole list has been rebuilt.
            _exportSettingsHandler.Save();
        }

        public string DisplayName
        {
            get { return Resources.Options_Section_ExportMapping; }
        }

        public bool RestartRequired
        {
            get { return false; }
        }

        public void OnDisplayed()
        { }

        /// <summary>
        /// Create a new column/value definition.
        /// </summary>
        private void BtnNewColumn_Click(object sender, EventArgs e)
        {
            // The new position equals the current count, so with four existing columns the new one
            // gets position 4; Save renumbers all columns anyway.
            var frmColumn = new frmColumn(_formSettingsHandler);
            if (frmColumn.ShowDialog() == DialogResult.OK)
            {
                var newColumn = new ColumnDefinition();
                newColumn.Name = frmColumn.ColumnName;
                newColumn.Position = lbColumns.Items.Count;

                lbColumns.Items.Add(newColumn);
                // Selecting the new item raises SelectedIndexChanged, which refreshes the button
                // states.
                lbColumns.SelectedItem = newColumn;
            }
        }

        /// <summary>
        /// Edit a selected column/value.
        /// </summary>
        private void BtnEditColumn_Click(object sender, EventArgs e)
        {
            if (lbColumns.SelectedItem != null)
            {
                var columnDefinition = lbColumns.SelectedItem as ColumnDefinition;
                var frmColumn = new frmColumn(_formSettingsHandler);
                // The dialog starts with the current name; on cancel the definition keeps it.
                frmColumn.Init(columnDefinition.Name);
                if (frmColumn.ShowDialog() == DialogResult.OK)
                {
                    // The name is changed on the same object the list box and any mapping hold, so
                    // mappings that use this column keep pointing to it.
                    columnDefinition.Name = frmColumn.ColumnName;
                }
            }
        }

        /// <summary>
        /// Delete a selected column/value.
        /// </summary>
        private void BtnDeleteColumn_Click(object sender, EventArgs e)
        {
            if (lbColumns.SelectedItem != null)
            {
                var columnDefinition = lbColumns.SelectedItem as ColumnDefinition;
                // The resource text uses a literal {\n} token, which is turned into a real line
                // break before display.
                if (XtraMessageBox.Show(Resources.Msg_DeleteExportColumn.Replace("{\\n}", Environment.NewLine), Resources.Msg_TitleQuestion,
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
                {
                    // remove definitionl from list...
                    lbColumns.Items.Remove(columnDefinition);
                    // and remove this column definition from mapping...
                    for (int i = 0; i < gridViewMapping.RowCount; i++)
                    {
                        // Only rows of the step type now shown are in the grid; each row that used
                        // the deleted column is cleared and redrawn, so it shows the not-mapped
                        // text.
                        var mapping = gridViewMapping.GetRow(i) as MappingDefinition;
                        if (mapping.Column == columnDefinition)
                        {
                            mapping.Column = null;  // value will not displayed anymore...
                            gridViewMapping.RefreshRow(i);
                        }
                    }
                    // Mappings of the step types not shown let go of the column too.
                    foreach (var otherMapping in _exportSettingsHandler.Mappings)
                    {
                        // The handler's mapping list also covers the step types not in the grid,
                        // so the deleted column is cleared there as well.
                        if (otherMapping.Column == columnDefinition)
                            otherMapping.Column = null;
                    }
                }
            }
        }

        /// <summary>
        /// Display specific text (not mapped), if no column is assigned to a value.
        /// </summary>
        private void GridViewMapping_CustomColumnDisplayText(object sender, CustomColumnDisplayTextEventArgs e)
        {
            // Only the column cell is replaced; the value cell keeps its normal text.
            if (e.Column.Name != "gcColumn") return;

            // The cell binds to Column.Name, so a mapping whose Column is null, or whose name is
            // empty, shows the not-mapped text.
            if (e.Value == null || string.IsNullOrEmpty(e.Value.ToString()))
            {
                e.DisplayText = Resources.Export_ValueNotMapped;
            }
        }

        /// <summary>
        /// Move select column up.
        /// </summary>
        private void BtnMoveUp_Click(object sender, EventArgs e)
        {
            if (lbColumns.SelectedItem != null)
            {
                // With the item at index 2 selected, it is removed and reinserted at 1, then
                // selected again; the index guard leaves the first item in place.
                var i = lbColumns.SelectedIndex;
                if (i > 0)
                {
                    var columnDefinition = lbColumns.SelectedItem as ColumnDefinition;
                    lbColumns.Items.Remove(columnDefinition);
                    lbColumns.Items.Insert(i - 1, columnDefinition);
                    lbColumns.SelectedItem = columnDefinition;
                }
            }
        }

        /// <summary>
        /// Move select column down.
        /// </summary>
        private void BtnMoveDown_Click(object sender, EventArgs e)
        {
            if (lbColumns.SelectedItem != null)
            {
                var i = lbColumns.SelectedIndex;
                // With five items the last index is 4, so an item at index 4 stays where it is.
                if (i < lbColumns.Items.Count - 1)
                {
                    var columnDefinition = lbColumns.SelectedItem as ColumnDefinition;
                    lbColumns.Items.Remove(columnDefinition);
                    lbColumns.Items.Insert(i + 1, columnDefinition);
                    lbColumns.SelectedItem = columnDefinition;
                }
            }
        }

        /// <summary>
        /// If a item (column/value) was selected.
        /// </summary>
        private void LbColumns_SelectedIndexChanged(object sender, EventArgs e)
        {
            UpdateButtonStatus();
        }

        /// <summary>
        /// If a other item (mapping) was selected.
        /// </summary>
        private void GridViewMapping_FocusedRowObjectChanged(object sender, FocusedRowObjectChangedEventArgs e)
        {
            // The focused mapping is stored for UpdateButtonStatus, which reads its Column to
            // decide whether a delete makes sense.
            _selectedDefinition = gridViewMapping.GetRow(gridViewMapping.GetSelectedRows()[0]) as MappingDefinition;
            UpdateButtonStatus();
        }

        /// <summary>
        /// Display mapping of selected testplan (test, test col, circuit, circuit row).
        /// </summary>
        private void CmbTestStepTypes_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The grid rows follow the order of the type's values, one mapping per value, fetched
            // from the export handler.
            if (cmbTestStepTypes.SelectedItem != null)
            {
                var selectedTypeInfo = cmbTestStepTypes.SelectedItem as ExportTypeInfo;
                var mappingList = new List<MappingDefinition>();
                foreach (var value in selectedTypeInfo.Values)
                {
                    mappingList.Add(_exportSettingsHandler.GetMappingByValue(value));
                }
                gridControlMapping.DataSource = mappingList;
            }
        }

        /// <summary>
        /// Edit select mapping (change assignment between a value and a column).
        /// </summary>
        private void BtnEditMapping_Click(object sender, EventArgs e)
        {
            // get current mapping (create a reference to the row in mapping grid)
            var focusedRow = gridViewMapping.GetSelectedRows()[0];
            var selectedMapping = gridViewMapping.GetRow(focusedRow) as MappingDefinition;
            // A selected row without a MappingDefinition ends the edit without opening the dialog.
            if (selectedMapping == null) return;
            
            // collect all columns, then remove those that are already in use...
            var allColumnDef = new List<ColumnDefinition>();
            // All columns are gathered in list box order.
            for (int i = 0; i < lbColumns.ItemCount; i++)
            {
                allColumnDef.Add((ColumnDefinition)lbColumns.GetItem(i));
            }

            // Rows whose column equals the selected row's column are left out, so the selected
            // row's own column stays available. Only rows of the type now shown count, so a column
            // used by another type can still be offered.
            var columnsInUse = new List<ColumnDefinition>();   //  excpet the current mapping...
            for (int i = 0; i < gridViewMapping.RowCount; i++)
            {
                var mapping = (MappingDefinition)gridViewMapping.GetRow(i);
                if (mapping.Column != selectedMapping.Column)
                    columnsInUse.Add(mapping.Column);
            }
            // Example: columns A, B and C; the selected row maps A, one other row maps B and
            // another maps nothing. In-use is then {B, null}, and the dialog gets A and C.
            var columnAvailable = allColumnDef.Except(columnsInUse).ToList();   // all not in use...

            // show change mapping dialog...
            var frmMapping = new frmMapping(_formSettingsHandler);
            frmMapping.Init(selectedMapping, columnAvailable);
            if (frmMapping.ShowDialog() == DialogResult.OK)
            {
                // update mapping
                selectedMapping.Column = frmMapping.ColumnDefintion;
                // The row is redrawn so the new column name, or the not-mapped text, shows at
                // once.
                gridViewMapping.RefreshRow(focusedRow);
            }

            // The assignment may have changed from or to null, which decides whether the delete
            // button is enabled.
            UpdateButtonStatus();
        }

        /// <summary>
        /// Delete current selected mapping (change definition to unassigned).
        /// </summary>
        private void BtnDeleteMapping_Click(object sender, EventArgs e)
        {
            // get current mapping (create a reference to the row in mapping grid)
            var focusedRow = gridViewMapping.GetSelectedRows()[0];
            var selectedMapping = gridViewMapping.GetRow(focusedRow) as MappingDefinition;
            if (selectedMapping == null) return;

            if (XtraMessageBox.Show(Resources.Msg_DeleteMapping, Resources.Msg_TitleQuestion,
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                // Deleting a mapping leaves the value unassigned; the mapping itself stays in the
                // grid.
                selectedMapping.Column = null;
                gridViewMapping.RefreshRow(focusedRow);

                // The row now has no column, so a second delete would change nothing.
                btnDeleteMapping.Enabled = false;   // can not delete again...
            }
        }

        /// <summary>
        /// Save position of splitter.
        /// </summary>
        private void SplitterControl_SplitterMoved(object sender, EventArgs e)
        {
            // Every move is written at once under the key that Init reads.
            _formSettingsHandler.SaveSplitterSettings("Testplan.OptionsExportMapping.Splitter", this.splitterControl.SplitterPosition);
        }

        #region IMenuHandler

        /// <summary>
        /// The flag also decides whether Save writes anything.
        /// </summary>
        public void ChangeAdminMode(bool Enabled)
        {
            _isAdminModeActive = Enabled;

            UpdateButtonStatus();
        }

        #endregion IMenuHandler

        #region IOptionsControl

        /// <summary>
        /// save on change.
        /// </summary>
        public bool SaveOnChange { get { return true; } }

        #endregion IOptionsControl

        #region helper

        /// <summary>
        /// Enable/Disable button by current value of selector...
        /// </summary>
        private void UpdateButtonStatus()
        {
            // form admin mode...
            var itemIsSelected = lbColumns.SelectedItem != null;
            btnNewColumn.Enabled = _isAdminModeActive;
            btnEditColumn.Enabled = _isAdminModeActive & itemIsSelected;
            btnDeleteColumn.Enabled = _isAdminModeActive & itemIsSelected;
            // `&` binds tighter than `&&`, so this means (admin & selected) && not last. With
            // three items and index 2 selected, Move down is off.
            btnMoveDown.Enabled = _isAdminModeActive & itemIsSelected && lbColumns.SelectedIndex != lbColumns.ItemCount - 1;
            btnMoveUp.Enabled = _isAdminModeActive & itemIsSelected && lbColumns.SelectedIndex != 0;

            itemIsSelected = gridViewMapping.SelectedRowsCount > 0;
            btnEditMapping.Enabled = _isAdminModeActive & itemIsSelected;
            // The `&&` makes sure _selectedDefinition is read only when a grid row is selected.
            btnDeleteMapping.Enabled = _isAdminModeActive & itemIsSelected && _selectedDefinition.Column != null;
        }

        public void NotifySettingsChanged(EnumOptionChangedSource source)
        {
            // Only changes from the calculations or test step property options affect this page;
            // all other sources are ignored.
            if (!new List<EnumOptionChangedSource> { EnumOptionChangedSource.Calculations, EnumOptionChangedSource.TestStepProperties }.Contains(source))
                return;

            // The handler's current state is saved and reloaded, and then Init refills both lists
            // from it. Any list box changes that this control's Save has not yet copied into the
            // handler are replaced by the handler's columns.
            _exportSettingsHandler.Save();
            _exportSettingsHandler.ReloadSettings();
            Init(_commonSettingsHandler);
        }

        #endregion helper
    }
}
