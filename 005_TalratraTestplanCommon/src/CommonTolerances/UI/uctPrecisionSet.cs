/*
 * Shows a list of precision rows in a read-only grid and lets the user add, edit or remove rows
 * through a modal edit dialog and a delete confirmation. Init must run before any button is used:
 * it binds the grid to the caller's list, which every change then alters in place. It also stores
 * the built-in flag and the settings handler that each dialog receives. EnableButtons runs after
 * Init, after a delete and on each focus change.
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
    public partial class uctPrecisionSet : UserControl
    {
        private List<PrecisionRowDefinition> _precisionRowDefinitions;
        private bool _buildIn;
        private SettingsHandler _formSettingsHandler;

        public uctPrecisionSet()
        {
            InitializeComponent();

            btnNew.Click += BtnNew_Click;
            btnEdit.Click += BtnEdit_Click;
            btnDelete.Click += BtnDelete_Click;
            gridViewPrecision.FocusedRowChanged += GridViewPrecision_FocusedRowChanged;
        }

        public void Init(List<PrecisionRowDefinition> precisionRowDefinitions, bool buildIn, SettingsHandler formSettingsHandler)
        {
            _precisionRowDefinitions = precisionRowDefinitions;
            _buildIn = buildIn;
            _formSettingsHandler = formSettingsHandler;

            gridControlPrecision.DataSource = precisionRowDefinitions;

            // Selecting the first row up front lets EnableButtons turn on Edit and Delete right
            // away; an empty list leaves them off.
            if (gridViewPrecision.RowCount > 0)
            {
                gridViewPrecision.SelectRow(0);
            }

            EnableButtons();
        }

        private void BtnNew_Click(object sender, EventArgs e)
        {
            frmEditPrecisionRow frmEditPrecisionRow = new frmEditPrecisionRow(_formSettingsHandler);

            if (frmEditPrecisionRow.ShowDialog() == DialogResult.OK)
            {
                PrecisionRowDefinition newDefinition = new PrecisionRowDefinition()
                {
                    Precision = frmEditPrecisionRow.Precision,
                    Deviation = frmEditPrecisionRow.Deviation
                };

                // A plain List raises no change events, so the grid must be told to reload. The
                // new row is appended, so with 3 rows before, focus goes to handle 3.
                _precisionRowDefinitions.Add(newDefinition);
                gridControlPrecision.RefreshDataSource();
                gridViewPrecision.FocusedRowHandle = gridViewPrecision.RowCount - 1;
            }
            // ShowDialog does not dispose the form when it closes, so it is disposed here whether
            // or not OK was pressed.
            frmEditPrecisionRow.Dispose();
        }

        private void BtnEdit_Click(object sender, EventArgs e)
        {
            // Uses the first selected row and needs at least one selected, which EnableButtons
            // ensures by disabling this button otherwise.
            int selectedRowHandle = gridViewPrecision.GetSelectedRows()[0];
            PrecisionRowDefinition definition = gridViewPrecision.GetRow(selectedRowHandle) as PrecisionRowDefinition;

            frmEditPrecisionRow frmEditPrecisionRow = new frmEditPrecisionRow(_formSettingsHandler);
            frmEditPrecisionRow.Init(definition.Precision, definition.Deviation);

            if (frmEditPrecisionRow.ShowDialog() == DialogResult.OK)
            {
                definition.Precision = frmEditPrecisionRow.Precision;
                definition.Deviation = frmEditPrecisionRow.Deviation;

                // Only this row is redrawn, because the row object was changed in place and the
                // list itself did not change.
                gridViewPrecision.RefreshRow(selectedRowHandle);
            }
            frmEditPrecisionRow.Dispose();
        }

        private void BtnDelete_Click(object sender, EventArgs e)
        {
            if (XtraMessageBox.Show(Resources.Msg_DeleteRow, Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
            {
                return;
            }

            PrecisionRowDefinition definition = gridViewPrecision.GetRow(gridViewPrecision.GetSelectedRows()[0]) as PrecisionRowDefinition;
            _precisionRowDefinitions.Remove(definition);

            gridControlPrecision.RefreshDataSource();
            EnableButtons();
        }

        private void GridViewPrecision_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            EnableButtons();
        }

        private void EnableButtons()
        {
            // The & on two bools gives the same result as &&. A built-in set turns all three
            // buttons off, and Edit and Delete also need a selected row.
            btnDelete.Enabled = (gridViewPrecision.SelectedRowsCount > 0) & !_buildIn;
            btnEdit.Enabled = (gridViewPrecision.SelectedRowsCount > 0) & !_buildIn;
            btnNew.Enabled = !_buildIn;
        }
    }
}
