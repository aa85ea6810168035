/*
 * Shows a list of table rows, each a value range with a deviation, in a read-only grid and lets
 * the user add, edit or remove them through a modal dialog and a delete confirmation. Init must
 * run before the buttons are used; it binds the grid to the caller's list, which every change then
 * alters in place. The dialog works with one deviation value, which is stored as a symmetric lower
 * and upper pair; the grid shows only the upper one.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Views.Base;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.CommonTolerances.UI
{
    public partial class uctTableSet : UserControl
    {
        private List<TableRowDefinition> _tableRowDefinitions;
        private bool _buildIn;
        private SettingsHandler _formSettingsHandler;

        public uctTableSet()
        {
            InitializeComponent();

            btnNew.Click += BtnNew_Click;
            btnEdit.Click += BtnEdit_Click;
            btnDelete.Click += BtnDelete_Click;
            gridViewTableSet.FocusedRowChanged += GridViewTableSet_FocusedRowChanged;
        }

        public void Init(List<TableRowDefinition> tableRowDefinitions, bool buildIn, SettingsHandler formSettingsHandler)
        {
            _tableRowDefinitions = tableRowDefinitions;
            _buildIn = buildIn;
            _formSettingsHandler = formSettingsHandler;

            gridControlTableSet.DataSource = _tableRowDefinitions;

            // Selecting the first row up front lets EnableButtons turn on Edit and Delete at once;
            // an empty list leaves them off.
            if (gridViewTableSet.RowCount > 0)
            {
                gridViewTableSet.SelectRow(0);
            }

            EnableButtons();
        }

        private void BtnNew_Click(object sender, EventArgs e)
        {
            frmEditTableRow frmEditTableRow = new frmEditTableRow(_formSettingsHandler);

            if (frmEditTableRow.ShowDialog() == DialogResult.OK)
            {
                // The single dialog value becomes a symmetric band: a deviation of 0.05 gives
                // LowerDeviation -0.05 and UpperDeviation 0.05.
                TableRowDefinition newDefinition = new TableRowDefinition()
                {
                    MinValue = frmEditTableRow.MinValue,
                    MaxValue = frmEditTableRow.MaxValue,
                    LowerDeviation = -frmEditTableRow.Deviation,
                    UpperDeviation = +frmEditTableRow.Deviation
                };

                _tableRowDefinitions.Add(newDefinition);
                // A plain List raises no change events, so the grid is reloaded by hand; the row
                // was appended, so focus goes to the last handle.
                gridControlTableSet.RefreshDataSource();
                gridViewTableSet.FocusedRowHandle = gridViewTableSet.RowCount - 1;
            }
            // Forms shown with ShowDialog are not disposed on close, so this is done here.
            frmEditTableRow.Dispose();
        }

        private void BtnEdit_Click(object sender, EventArgs e)
        {
            int selectedRowHandle = gridViewTableSet.GetSelectedRows()[0];
            TableRowDefinition definition = gridViewTableSet.GetRow(selectedRowHandle) as TableRowDefinition;

            frmEditTableRow frmEditTableRow = new frmEditTableRow(_formSettingsHandler);
            // Only the upper deviation goes to the dialog. On OK the lower one is reset to its
            // negative, so a row holding lower -0.02 and upper 0.05 ends with -0.05 and 0.05.
            frmEditTableRow.Init(definition.MinValue, definition.MaxValue, definition.UpperDeviation);

            if (frmEditTableRow.ShowDialog() == DialogResult.OK)
            {
                definition.MinValue = frmEditTableRow.MinValue;
                definition.MaxValue = frmEditTableRow.MaxValue;
                definition.LowerDeviation = -frmEditTableRow.Deviation;
                definition.UpperDeviation = +frmEditTableRow.Deviation;

                // Only this row is redrawn, because the object changed in place and the list did
                // not.
                gridViewTableSet.RefreshRow(selectedRowHandle);
            }
            frmEditTableRow.Dispose();
        }

        private void BtnDelete_Click(object sender, EventArgs e)
        {
            if (XtraMessageBox.Show(Resources.Msg_DeleteRow, Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
            {
                return;
            }

            // Relies on EnableButtons keeping Delete disabled when no row is selected.
            TableRowDefinition definition = gridViewTableSet.GetRow(gridViewTableSet.GetSelectedRows()[0]) as TableRowDefinition;
            _tableRowDefinitions.Remove(definition);

            gridControlTableSet.RefreshDataSource();
            EnableButtons();
        }

        private void GridViewTableSet_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            EnableButtons();
        }

        private void EnableButtons()
        {
            // A built-in set is shown read-only, with every button off.
            btnNew.Enabled = !_buildIn;
            btnEdit.Enabled = (gridViewTableSet.SelectedRowsCount > 0) & !_buildIn;
            btnDelete.Enabled = (gridViewTableSet.SelectedRowsCount > 0) & !_buildIn;
        }
    }
}
