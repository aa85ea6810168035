/*
 * Provides the options page where, in admin mode, table definitions and their ordered columns and
 * rows are created, edited, reordered and deleted. Init fetches the table and form settings
 * handlers and fills the combo box. Selecting a table binds the two grids straight to that table's
 * Columns and Rows collections. Each button opens a dialog or asks for confirmation, changes the
 * bound objects in place, saves through the table settings handler at once, then refreshes the
 * grid and moves the focus. Order is held in Rank, which both grids sort by ascending, so moving
 * an entry means swapping two ranks. UpdateButtonState runs after each change and enables the
 * buttons from the admin flag and the current selections.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using Talratra.Testplan.Common.Tables.Settings;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Options;

namespace Talratra.Testplan.Common.Tables.UI
{
    public partial class uctOptionsTables : UserControl, IOptionsControl
    {
        /// <summary>
        /// Admin mode starts off, until ChangeAdminMode turns it on; every editing button checks
        /// this flag in UpdateButtonState.
        /// </summary>
        private Boolean _isAdminModeActive = false;

        // Settings
        private ISettingsHandler _commonSettingsHandler = null;
        /// <summary>
        /// Handed to every frmTable, frmTableColumn and frmTableRow dialog opened here; it is
        /// looked up by name in Init and cast to this concrete type.
        /// </summary>
        private Forms.Settings.SettingsHandler _formSettingsHandler = null;
        /// <summary>
        /// Holds TableDefinitionList and its Save; each button handler calls Save right after
        /// changing the model, so edits are written as they happen.
        /// </summary>
        private Tables.Settings.SettingsHandler _tableSettingsHandler = null;

        // Event
        public event SettingsChangedHandler SettingsChanged;

        #region Constructor

        /// <summary>
        /// Only InitializeComponent and event wiring run here; both settings handlers stay null
        /// until Init, so Init has to be called before a user can act on the page.
        /// </summary>
        public uctOptionsTables()
        {
            InitializeComponent();

            // Buttons
            this.btnNewTable.Click += BtnNewTable_Click;
            this.btnEditTable.Click += BtnEditTable_Click;
            this.btnDeleteTable.Click += BtnDeleteTable_Click;

            this.btnNewColumn.Click += BtnNewColumn_Click;
            this.btnEditColumn.Click += BtnEditColumn_Click;
            this.btnDeleteColumn.Click += BtnDeleteColumn_Click;
            this.btnUpColumn.Click += BtnUpColumn_Click;
            this.btnDownColumn.Click += BtnDownColumn_Click;

            this.btnNewRow.Click += BtnNewRow_Click;
            this.btnEditRow.Click += BtnEditRow_Click;
            this.btnDeleteRow.Click += BtnDeleteRow_Click;
            this.btnUpRow.Click += BtnUpRow_Click;
            this.btnDownRow.Click += BtnDownRow_Click;

            // A change of table rebinds both grids, and focus changes in either grid recompute
            // which buttons are enabled.
            this.cmbTableDefinitions.SelectedIndexChanged += CmbTableDefinitions_SelectedIndexChanged;
            this.gridViewColumn.FocusedRowObjectChanged += GridViewColumn_FocusedRowObjectChanged;
            this.gridViewRow.FocusedRowObjectChanged += GridViewRow_FocusedRowObjectChanged;
            // Only the column grid gets custom display text; the row grid shows its fields with
            // the grid's default formatting.
            this.gridViewColumn.CustomColumnDisplayText += GridViewColumn_CustomColumnDisplayText;
        }

        #endregion

        #region IOptionsControl

        /// <summary>
        /// Assigns the handlers, hides the rows group when the table handler does not support
        /// additional rows, loads every table definition into the combo box and sets the first
        /// button state.
        /// </summary>
        public void Init(ISettingsHandler settingsHandler)
        {
            // Handler
            _commonSettingsHandler = settingsHandler;
            // Both lookups are cast directly, so the common handler has to return handlers of
            // exactly these types under these names.
            _tableSettingsHandler = (Tables.Settings.SettingsHandler)_commonSettingsHandler.GetCustomSettingsHandlerByName("TableSettingsHandler");
            _formSettingsHandler = (Forms.Settings.SettingsHandler)_commonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler");

            if (!_tableSettingsHandler.SupportAdditionalRows)
            {
                this.grpRows.Visible = false;
                // In the designer layout grpColumns sits in tlpMain row 2 and grpRows in row 4; a
                // span of 3 makes the columns group cover rows 2 to 4 and fill the space left by
                // the hidden rows group.
                this.tlpMain.SetRowSpan(this.grpColumns, 3);
            }

            this.cmbTableDefinitions.Properties.Items.Clear();
            // The combo items are the same TableDefinitionInfo objects held in
            // TableDefinitionList, so an edit made through the combo selection changes the stored
            // definition.
            this.cmbTableDefinitions.Properties.Items.AddRange(_tableSettingsHandler.TableDefinitionList.ToArray());
            // Choosing index 0 raises SelectedIndexChanged, which binds the grids to the first
            // table; with an empty list nothing is selected and no grid is bound.
            if (this.cmbTableDefinitions.Properties.Items.Count > 0)
                this.cmbTableDefinitions.SelectedIndex = 0;


            this.UpdateButtonState();
        }

        public string DisplayName
        {
            get
            {
                return Properties.Resources.Options_Section_Table;
            }
        }

        public Boolean RestartRequired
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Stores the flag and recomputes the buttons at once, so switching admin mode off disables
        /// every editing button straight away.
        /// </summary>
        public void ChangeAdminMode(Boolean enabled)
        {
            _isAdminModeActive = enabled;
            UpdateButtonState();
        }

        public void Save()
        {
            
        }

        /// <summary>
        /// Reports that this page does not save on change; persistence happens inside the button
        /// handlers instead.
        /// </summary>
        public bool SaveOnChange => false;

        public void NotifySettingsChanged(EnumOptionChangedSource source)
        {

        }

        public void OnDisplayed()
        {

        }

        #endregion

        #region Events


        /// <summary>
        /// Binds the grids only when the selection is a TableDefinitionInfo, then refreshes the
        /// buttons in either case so they reflect the new selection.
        /// </summary>
        private void CmbTableDefinitions_SelectedIndexChanged(object sender, EventArgs e)
        {
            var tableDefinition = this.cmbTableDefinitions.SelectedItem as TableDefinitionInfo;
            if (tableDefinition != null)
            {
                // The grids bind the live Columns and Rows collections, so a later Add or Remove
                // on them is shown after RefreshDataSource with no rebinding.
                this.gridControlColumn.DataSource = tableDefinition.Columns;
                this.gridControlRow.DataSource = tableDefinition.Rows;
            }

            this.UpdateButtonState();
        }

        private void GridViewRow_FocusedRowObjectChanged(object sender, FocusedRowObjectChangedEventArgs e)
        {
            this.UpdateButtonState();
        }

        private void GridViewColumn_FocusedRowObjectChanged(object sender, FocusedRowObjectChangedEventArgs e)
        {
            this.UpdateButtonState();
        }

        
        #endregion

        #region Events Buttons

        /// <summary>
        /// Table - New
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnNewTable_Click(object sender, EventArgs e)
        {
            // Opens an empty table dialog; on OK a definition gets a new id plus the dialog's
            // display name, title and the four switch settings.
            var frmTable = new frmTable(_formSettingsHandler);
            if (frmTable.ShowDialog() == DialogResult.OK)
            {
                var tableDefinition = new TableDefinitionInfo(IdHelper.NewId(), frmTable.DisplayName);
                tableDefinition.Title = frmTable.Title;
                tableDefinition.SwitchColumnsRows = frmTable.SwitchColumnRows;
                tableDefinition.SwitchFirstColumnAlignment = frmTable.SwitchFirstColumnAlignment;
                tableDefinition.SwitchFirstColumnWidth = frmTable.SwitchFirstColumnWidth;
                tableDefinition.SwitchOtherColumnsAlignment = frmTable.SwitchOtherColumnsAlignment;
                tableDefinition.SwitchOtherColumnsWidth = frmTable.SwitchOtherColumnsWidth;

                // Save
                _tableSettingsHandler.TableDefinitionList.Add(tableDefinition);
                // The definition is added to the stored list and saved before it enters the combo
                // box, so the persisted list and the combo stay in the same state.
                _tableSettingsHandler.Save();

                // Update
                this.cmbTableDefinitions.Properties.Items.Add(tableDefinition);
                // Selecting the new item raises SelectedIndexChanged, which binds both grids to
                // its collections, which start as the constructor leaves them.
                this.cmbTableDefinitions.SelectedItem = tableDefinition;

                this.UpdateButtonState();
            }
        }

        /// <summary>
        /// Table - Edit
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnEditTable_Click(Object sender, EventArgs e)
        {
            // A missing selection ends the handler; otherwise the dialog is prefilled from the
            // selected table through Init.
            if (this.cmbTableDefinitions.SelectedItem == null)
                return;

            var table = this.cmbTableDefinitions.SelectedItem as TableDefinitionInfo;
            var frmTable = new frmTable(_formSettingsHandler);
            frmTable.Init(table);
            if (frmTable.ShowDialog() == DialogResult.OK)
            {
                // Update
                table.DisplayName = frmTable.DisplayName;
                table.Title = frmTable.Title;
                table.SwitchColumnsRows = frmTable.SwitchColumnRows;
                table.SwitchFirstColumnAlignment = frmTable.SwitchFirstColumnAlignment;
                table.SwitchFirstColumnWidth = frmTable.SwitchFirstColumnWidth;
                table.SwitchOtherColumnsAlignment = frmTable.SwitchOtherColumnsAlignment;
                table.SwitchOtherColumnsWidth = frmTable.SwitchOtherColumnsWidth;

                _tableSettingsHandler.Save();
                // Returns the focus to the combo box once the dialog has closed.
                this.cmbTableDefinitions.Focus();
            }
        }

        /// <summary>
        /// Table - Delete
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnDeleteTable_Click(Object sender, EventArgs e)
        {
            // Cancels when no table is selected or the user answers anything but Yes to the
            // confirmation.
            var table = this.cmbTableDefinitions.SelectedItem as TableDefinitionInfo;
            if (table == null)
                return;

            // Ask User
            if (XtraMessageBox.Show(Properties.Resources.Msg_DeleteTable, Properties.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
            {
                return;
            }

            // Delete
            _tableSettingsHandler.TableDefinitionList.Remove(table);
            _tableSettingsHandler.Save();
            // The table is removed from both the stored list and the combo items so the two stay
            // in step.
            this.cmbTableDefinitions.Properties.Items.Remove(table);

            // Falls back to the first remaining table; when none remain the selection is cleared,
            // and UpdateButtonState then disables table edit and delete.
            if (this.cmbTableDefinitions.Properties.Items.Count > 0)
                this.cmbTableDefinitions.SelectedIndex = 0;
            else
                this.cmbTableDefinitions.SelectedItem = null;


            this.UpdateButtonState();
        }

        /// <summary>
        /// Column - New
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnNewColumn_Click(Object sender, EventArgs e)
        {
            // New columns need a selected table, since they are added to its Columns collection.
            var table = this.cmbTableDefinitions.SelectedItem as TableDefinitionInfo;
            if (table == null)
                return;

            var frmTableColumn = new frmTableColumn(_formSettingsHandler, _tableSettingsHandler);
            if (frmTableColumn.ShowDialog() == DialogResult.OK)
            {
                var columnDefinition = new ColumnDefinitionInfo();
                columnDefinition.Id = IdHelper.NewId();
                columnDefinition.Name = frmTableColumn.ColumnName;
                columnDefinition.ValueLine1 = frmTableColumn.ValueLine1;
                columnDefinition.ValueLine2 = frmTableColumn.ValueLine2;
                columnDefinition.Width = frmTableColumn.ColumnWidth;
                columnDefinition.Alignment = frmTableColumn.ColumnAlignment;
                // The new column is ranked one past the current maximum; with ranks 0, 1 and 2 it
                // gets 3. For an empty table Rank keeps whatever ColumnDefinitionInfo sets by
                // itself.
                if (table.Columns.Count > 0)
                    columnDefinition.Rank = table.Columns.Max(c => c.Rank) + 1;
                table.Columns.Add(columnDefinition);

                // Save
                _tableSettingsHandler.Save();
                this.gridControlColumn.RefreshDataSource();
                // Having the highest rank, the new column sorts last in the ascending Rank view,
                // so RowCount - 1 is its row handle.
                this.gridViewColumn.FocusedRowHandle = this.gridViewColumn.RowCount - 1;
            }

            this.UpdateButtonState();
        }

        /// <summary>
        /// Column - Edit
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnEditColumn_Click(Object sender, EventArgs e)
        {
            // Takes the first selected row handle in the column grid; GetRow on that handle gives
            // the bound ColumnDefinitionInfo, which is edited in place.
            var rowHandle = this.gridViewColumn.GetSelectedRows()[0];
            var column = this.gridViewColumn.GetRow(rowHandle) as ColumnDefinitionInfo;
            if (column == null)
                return;

            var frmTableColumn = new frmTableColumn(_formSettingsHandler, _tableSettingsHandler);
            frmTableColumn.Init(column);
            if (frmTableColumn.ShowDialog() == DialogResult.OK)
            {
                // Save
                column.Name = frmTableColumn.ColumnName;
                column.ValueLine1 = frmTableColumn.ValueLine1;
                column.ValueLine2 = frmTableColumn.ValueLine2;
                column.Width = frmTableColumn.ColumnWidth;
                column.Alignment = frmTableColumn.ColumnAlignment;
                _tableSettingsHandler.Save();
                // Only the one edited row is redrawn, since Rank and so the sort order are
                // unchanged.
                this.gridViewColumn.RefreshRow(rowHandle);
            }
        }

        /// <summary>
        /// Column - Delete
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnDeleteColumn_Click(Object sender, EventArgs e)
        {
            var table = this.cmbTableDefinitions.SelectedItem as TableDefinitionInfo;
            if (table == null)
                return;

            var rowHandle = this.gridViewColumn.GetSelectedRows()[0];
            var column = this.gridViewColumn.GetRow(rowHandle) as ColumnDefinitionInfo;
            if (column == null)
                return;

            // Ask User
            if (XtraMessageBox.Show(Properties.Resources.Msg_DeleteTableColumn, Properties.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                // Delete
                table.Columns.Remove(column);
                // After a removal the ranks are renumbered in their current rank order, giving
                // 0..n-1. For example, removing the middle one of three columns leaves ranks 0 and 1.
                if (table.Columns.Count > 0)
                {
                    var orderedColumns = table.Columns.OrderBy(c => c.Rank).ToList();
                    for (int i = 0; i < orderedColumns.Count; i++)
                        orderedColumns[i].Rank = i;
                }
                _tableSettingsHandler.Save();
                this.gridControlColumn.RefreshDataSource();
                // Focuses the row above the deleted one's old position once the grid shows any
                // rows.
                if (this.gridViewColumn.RowCount > 0)
                    this.gridViewColumn.FocusedRowHandle = rowHandle - 1;
            }

            this.UpdateButtonState();
        }

        /// <summary>
        /// Column - Move Up
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnUpColumn_Click(Object sender, EventArgs e)
        {
            // Moves the selected column one place up; when no ColumnDefinitionInfo sits at either
            // handle, nothing is changed.
            var rowHandle = this.gridViewColumn.GetSelectedRows()[0];
            var column = this.gridViewColumn.GetRow(rowHandle) as ColumnDefinitionInfo;
            var columnAbove = this.gridViewColumn.GetRow(rowHandle - 1) as ColumnDefinitionInfo;
            if (column == null || columnAbove == null)
                return;

            // Update
            var columnRank = column.Rank;
            // Swapping ranks swaps positions in the Rank-sorted view: ranks 3 and 2 become 2 and
            // 3, and after RefreshDataSource the column moves up one row.
            column.Rank = columnAbove.Rank;
            columnAbove.Rank = columnRank;
            _tableSettingsHandler.Save();
            this.gridControlColumn.RefreshDataSource();
            // Focus follows the moved column to its new handle, and UpdateButtonState then
            // disables Up if it reached the top.
            this.gridViewColumn.FocusedRowHandle = rowHandle - 1;

            this.UpdateButtonState();
        }

        /// <summary>
        /// Column - Move Down
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnDownColumn_Click(Object sender, EventArgs e)
        {
            // Mirror of the Up handler, swapping ranks with the column below and moving the focus
            // down with it.
            var rowHandle = this.gridViewColumn.GetSelectedRows()[0];
            var column = this.gridViewColumn.GetRow(rowHandle) as ColumnDefinitionInfo;
            var columnBelow = this.gridViewColumn.GetRow(rowHandle + 1) as ColumnDefinitionInfo;
            if (column == null || columnBelow == null)
                return;

            // Update
            var columnRank = column.Rank;
            column.Rank = columnBelow.Rank;
            columnBelow.Rank = columnRank;
            _tableSettingsHandler.Save();
            this.gridControlColumn.RefreshDataSource();
            this.gridViewColumn.FocusedRowHandle = rowHandle + 1;

            this.UpdateButtonState();
        }

        /// <summary>
        /// Row - New
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnNewRow_Click(Object sender, EventArgs e)
        {
            // Same flow as the new-column handler, but for the selected table's Rows and the row
            // dialog.
            var table = this.cmbTableDefinitions.SelectedItem as TableDefinitionInfo;
            if (table == null)
                return;

            var frmTableRow = new frmTableRow(_formSettingsHandler);
            if (frmTableRow.ShowDialog() == DialogResult.OK)
            {
                var rowDefinition = new RowDefinitionInfo();
                rowDefinition.Id = IdHelper.NewId();
                rowDefinition.Header = frmTableRow.Header;
                rowDefinition.Values = frmTableRow.Values;
                rowDefinition.Alignment = frmTableRow.ColumnAlignment;
                // Rank example: rows ranked 0 and 1 give the new row rank 2, so it sorts last and
                // RowCount - 1 focuses it.
                if (table.Rows.Count > 0)
                    rowDefinition.Rank = table.Rows.Max(c => c.Rank) + 1;
                table.Rows.Add(rowDefinition);

                // Save
                _tableSettingsHandler.Save();
                this.gridControlRow.RefreshDataSource();
                this.gridViewRow.FocusedRowHandle = this.gridViewRow.RowCount - 1;
            }

            this.UpdateButtonState();
        }

        /// <summary>
        /// Row - Edit
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnEditRow_Click(Object sender, EventArgs e)
        {
            // Edits the first selected row in place through a prefilled row dialog.
            var rowHandle = this.gridViewRow.GetSelectedRows()[0];
            var row = this.gridViewRow.GetRow(rowHandle) as RowDefinitionInfo;
            if (row == null)
                return;

            var frmEditRow = new frmTableRow(_formSettingsHandler);
            frmEditRow.Init(row);
            if (frmEditRow.ShowDialog() == DialogResult.OK)
            {
                // Save
                row.Header = frmEditRow.Header;
                row.Values = frmEditRow.Values;
                row.Alignment = frmEditRow.ColumnAlignment;
                _tableSettingsHandler.Save();
                // The whole source is refreshed and the focus is put back on the same handle,
                // since Rank is untouched and the row keeps its place.
                this.gridControlRow.RefreshDataSource();
                this.gridViewRow.FocusedRowHandle = rowHandle;
            }
        }

        /// <summary>
        /// Row - Delete
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnDeleteRow_Click(Object sender, EventArgs e)
        {
            var table = this.cmbTableDefinitions.SelectedItem as TableDefinitionInfo;
            if (table == null)
                return;

            // Takes the selected row only after confirming that a table is selected, then asks
            // before removing it.
            var rowHandle = this.gridViewRow.GetSelectedRows()[0];
            var row = this.gridViewRow.GetRow(rowHandle) as RowDefinitionInfo;
            if (row == null)
                return;

            // Ask User
            if (XtraMessageBox.Show(Properties.Resources.Msg_DeleteTableRow, Properties.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                // Delete
                table.Rows.Remove(row);
                // The remaining rows are renumbered in their current rank order, giving
                // 0..n-1.
                if (table.Rows.Count > 0)
                {
                    var orderedRows = table.Rows.OrderBy(r => r.Rank).ToList();
                    for (int i = 0; i < orderedRows.Count; i++)
                        orderedRows[i].Rank = i;
                }
                _tableSettingsHandler.Save();
                this.gridControlRow.RefreshDataSource();
                // Moves the focus to the handle above the deleted row whenever any rows remain.
                if (this.gridViewRow.RowCount > 0)
                    this.gridViewRow.FocusedRowHandle = rowHandle - 1;
            }

            this.UpdateButtonState();
        }

        /// <summary>
        /// Row - Move Up
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnUpRow_Click(Object sender, EventArgs e)
        {
            // Moves the selected row up by swapping its rank with the row above, as the column
            // version does.
            var rowHandle = this.gridViewRow.GetSelectedRows()[0];
            var row = this.gridViewRow.GetRow(rowHandle) as RowDefinitionInfo;
            var rowAbove = this.gridViewRow.GetRow(rowHandle - 1) as RowDefinitionInfo;
            if (row == null || rowAbove == null)
                return;

            // Update
            var rowRank = row.Rank;
            row.Rank = rowAbove.Rank;
            rowAbove.Rank = rowRank;
            _tableSettingsHandler.Save();
            this.gridControlRow.RefreshDataSource();
            this.gridViewRow.FocusedRowHandle = rowHandle - 1;

            this.UpdateButtonState();
        }

        /// <summary>
        /// Row - Move Down
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnDownRow_Click(Object sender, EventArgs e)
        {
            // Moves the selected row down by swapping ranks with the row below; ranks 1 and 2
            // become 2 and 1.
            var rowHandle = this.gridViewRow.GetSelectedRows()[0];
            var row = this.gridViewRow.GetRow(rowHandle) as RowDefinitionInfo;
            var rowBelow = this.gridViewRow.GetRow(rowHandle + 1) as RowDefinitionInfo;
            if (row == null || rowBelow == null)
                return;

            // Update
            var rowRank = row.Rank;
            row.Rank = rowBelow.Rank;
            rowBelow.Rank = rowRank;
            _tableSettingsHandler.Save();
            this.gridControlRow.RefreshDataSource();
            this.gridViewRow.FocusedRowHandle = rowHandle + 1;

            this.UpdateButtonState();
        }

        #endregion

        #region GridEvents

        /// <summary>
        /// Changes only the ValueLine1 column's displayed text; the stored value stays untouched.
        /// </summary>
        private void GridViewColumn_CustomColumnDisplayText(object sender, CustomColumnDisplayTextEventArgs e)
        {
            if (e.Column.FieldName != "ValueLine1")
                return;

            // The raw value is parsed into a list and the entries' display names are joined with
            // "; ", so entries named A and B show as "A; B" and an empty list shows an empty cell.
            var valueList = ValueHelper.ConvertToValueList(e.Value.ToString());
            StringBuilder sb = new StringBuilder();
            foreach (var equivalence in valueList)
            {
                if (sb.Length > 0)
                    sb.Append("; ");

                sb.Append(equivalence.DisplayName);
            }
            e.DisplayText = sb.ToString();

        }
        #endregion

        #region Button State Update

        /// <summary>
        /// Recomputes every editing button from the admin flag, the combo selection and the first
        /// selected handle in each grid; -1 stands for no selection.
        /// </summary>
        private void UpdateButtonState()
        {
            // Table Set
            this.btnNewTable.Enabled = _isAdminModeActive;
            this.btnEditTable.Enabled = _isAdminModeActive && this.cmbTableDefinitions.SelectedItem != null;
            this.btnDeleteTable.Enabled = _isAdminModeActive && this.cmbTableDefinitions.SelectedItem != null;

            // Column Set
            Int32 columnSelectedIndex = -1;
            // Only the first selected row counts, and it is read only when the grid reports a
            // selection.
            if (this.gridViewColumn.SelectedRowsCount > 0)
                columnSelectedIndex = this.gridViewColumn.GetSelectedRows()[0];

            this.btnNewColumn.Enabled = _isAdminModeActive && this.cmbTableDefinitions.SelectedIndex >= 0;
            this.btnEditColumn.Enabled = _isAdminModeActive && columnSelectedIndex != -1;
            this.btnDeleteColumn.Enabled = _isAdminModeActive && columnSelectedIndex != -1;
            // Up needs a selection that is not already at the top, handle 0.
            this.btnUpColumn.Enabled = _isAdminModeActive && columnSelectedIndex != -1 && columnSelectedIndex  != 0;
            // Down needs a selection above the last row: with 4 rows, handle 3 disables it and
            // handles 0 to 2 enable it.
            this.btnDownColumn.Enabled = _isAdminModeActive && columnSelectedIndex != -1 && columnSelectedIndex != this.gridViewColumn.RowCount-1;

            // Row Set
            Int32 rowSelectedIndex = -1;
            if (this.gridViewRow.SelectedRowsCount > 0)
                rowSelectedIndex = this.gridViewRow.GetSelectedRows()[0];

            // New row, like new column, needs only admin mode and a selected table, with no row
            // selection required.
            this.btnNewRow.Enabled = _isAdminModeActive && this.cmbTableDefinitions.SelectedIndex >= 0;
            this.btnEditRow.Enabled = _isAdminModeActive && rowSelectedIndex != -1;
            this.btnDeleteRow.Enabled = _isAdminModeActive && rowSelectedIndex != -1;
            this.btnUpRow.Enabled = _isAdminModeActive && rowSelectedIndex != -1 && rowSelectedIndex != 0;
            this.btnDownRow.Enabled = _isAdminModeActive && rowSelectedIndex != -1 && rowSelectedIndex != this.gridViewRow.RowCount - 1;
        }
        #endregion
    }
}
