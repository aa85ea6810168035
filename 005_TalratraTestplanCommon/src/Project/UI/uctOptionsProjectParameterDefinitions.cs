/*
 * Lists the project's parameter definitions in a read-only grid sorted ascending by Rank and lets
 * the user add, edit, delete and reorder them while admin mode is on. Init must run before any
 * button is used: it resolves the project and form settings handlers from the common handler and
 * binds the grid directly to the project handler's ParameterDefinitions list. Every change edits
 * that shared list or its objects, saves the project settings at once, refreshes the grid and
 * raises SettingsChanged. UpdateButtonStatus recomputes which buttons are usable whenever the
 * focused row changes, the admin mode changes or a delete finishes.
 */
using DevExpress.Data;
using DevExpress.XtraEditors;
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Form = System.Windows.Forms.Form;

namespace Talratra.Testplan.Common.Project.UI
{
    public partial class uctOptionsProjectParameterDefinitions : UserControl, IOptionsControl
    {
        private ISettingsHandler _commonSettingsHandler;
        /// <summary>
        /// Owns the ParameterDefinitions list the grid shows and persists it through Save; null
        /// until Init runs.
        /// </summary>
        private Settings.SettingsHandler? _projectSettingsHandler;
        private Forms.Settings.SettingsHandler? _formSettingsHandler;

        /// <summary>
        /// Admin mode starts off; ChangeAdminMode sets it to the value it is passed.
        /// </summary>
        bool _isAdminModeActive = false;

		/// <summary>
		/// Raised after each saved add, edit, delete or move, always with the
		/// ProjectParameterDefinitions source.
		/// </summary>
		public event SettingsChangedHandler? SettingsChanged;


        public uctOptionsProjectParameterDefinitions()
        {
            InitializeComponent();              
            // Event wiring only; the buttons get their real enabled state once Init or
            // ChangeAdminMode calls UpdateButtonStatus.
            gridView.FocusedRowObjectChanged += GridView_FocusedRowObjectChanged;
            btnNew.Click += BtnNew_Click;
            btnEdit.Click += BtnEdit_Click;
            btnDelete.Click += BtnDelete_Click;
            btnUp.Click += BtnUp_Click;
            btnDown.Click += BtnDown_Click;
        }

        public void Init(ISettingsHandler settingsHandler)
        {
            _commonSettingsHandler = settingsHandler;
            // Direct casts: if the handler returned under either name is of another type, Init
            // throws InvalidCastException.
            _projectSettingsHandler = (Settings.SettingsHandler)_commonSettingsHandler.GetCustomSettingsHandlerByName("ProjectSettingsHandler");
            _formSettingsHandler = (Forms.Settings.SettingsHandler)_commonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler");

            // Binding to the list itself means later changes to it or its items appear once the
            // grid is refreshed.
            gridControl.DataSource = _projectSettingsHandler.ParameterDefinitions;

            // Applies the stored flag, which is false unless ChangeAdminMode ran earlier, so by
            // default every button is disabled.
            ChangeAdminMode(_isAdminModeActive);
        }

        public string DisplayName { get => Common.Properties.Resources.Options_Section_ProjectParameter; }

        public bool RestartRequired { get => false; }

        /// <summary>
        /// Nothing to do here because each action already saves the project settings as soon as it
        /// completes.
        /// </summary>
        public void Save()
        {
        }

        private void BtnNew_Click(object? sender, EventArgs e)
        {
            var dlg = new frmProjectParameterDefinition(_formSettingsHandler);
            if (dlg.ShowDialog() == DialogResult.OK)
            { 
                // The new definition goes last in the Rank order: ranks 0, 1 and 4 give 5, and an
                // empty list gives 0.
                int rank = 0;
                if (_projectSettingsHandler.ParameterDefinitions.Count > 0)
                    rank = _projectSettingsHandler.ParameterDefinitions.Max(p => p.Rank) + 1;

                var pd = new ParameterDefinition(IdHelper.NewId())
                {
                    DisplayName = dlg.DisplayName,
                    Rank = rank,
                    DefaultValue = dlg.DefaultValue,
                    SourceKey = dlg.SourceKey,
                    ParameterType = dlg.ParameterType,
                    SourceType = dlg.SourceType                    
                };

                _projectSettingsHandler.ParameterDefinitions.Add(pd);
                _projectSettingsHandler.Save();
                gridControl.RefreshDataSource();
                // The new item has the highest rank, so under the Rank sort it is the last row.
                gridView.FocusedRowHandle = gridView.RowCount - 1;

                SettingsChanged?.Invoke(Common.Options.EnumOptionChangedSource.ProjectParameterDefinitions);
            }
		}

        private void BtnEdit_Click(object? sender, EventArgs e)
        {
            // Takes the first selected row; the button is only enabled when a row is selected.
            int rowHandle = gridView.GetSelectedRows()[0];
            ParameterDefinition? pd = gridView.GetRow(rowHandle) as ParameterDefinition;

            var dlg = new frmProjectParameterDefinition(_formSettingsHandler);
            dlg.Init(pd);    
            if (dlg.ShowDialog() == DialogResult.OK)
            {
                // The grid's row object is edited in place, so RefreshRow redraws it without
                // rebinding; Rank stays unchanged.
                pd.DisplayName = dlg.DisplayName;
                pd.DefaultValue = dlg.DefaultValue;
                pd.SourceKey = dlg.SourceKey;
                pd.ParameterType = dlg.ParameterType;
                pd.SourceType = dlg.SourceType;
                _projectSettingsHandler.Save();                
                gridView.RefreshRow(rowHandle);

                SettingsChanged?.Invoke(Common.Options.EnumOptionChangedSource.ProjectParameterDefinitions);
            }
		}

        private void BtnDelete_Click(object? sender, EventArgs e)
        {
            ParameterDefinition? pd = gridView.GetRow(gridView.GetSelectedRows()[0]) as ParameterDefinition;
            if (XtraMessageBox.Show(Common.Properties.Resources.Msg_Question_DeleteDefinition, Common.Properties.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                _projectSettingsHandler.ParameterDefinitions.Remove(pd);

				// Ranking neu vergeben
				if (_projectSettingsHandler.ParameterDefinitions.Count > 0)
				{
					// Ranks are renumbered 0 to n-1 in their previous rank order, so the gap left by
					// the delete disappears and earlier moves are kept.
					var ordered = _projectSettingsHandler.ParameterDefinitions.OrderBy(p => p.Rank).ToList();
					// Ranks 0, 1, 3 left after deleting rank 2 become 0, 1, 2, keeping the order
					// while closing the gap.
					for (int i = 0; i < ordered.Count; i++)
						ordered[i].Rank = i;
				}

				_projectSettingsHandler.Save();
                gridControl.RefreshDataSource();

                SettingsChanged?.Invoke(Common.Options.EnumOptionChangedSource.ProjectParameterDefinitions);
            }

            // Runs whether or not the delete was confirmed, so the buttons match the possibly
            // shorter list and new focus.
            UpdateButtonStatus();
        }

        private void BtnUp_Click(object? sender, EventArgs e)
        {
            int rowHandle = gridView.GetSelectedRows()[0];

            ParameterDefinition? pd = gridView.GetRow(rowHandle) as ParameterDefinition;
            // Row handles follow the displayed Rank order, so the row above holds the next lower
            // rank; the early return covers a position with no row object.
            ParameterDefinition? pdPredecessor = gridView.GetRow(rowHandle - 1) as ParameterDefinition;
            if ((pd is null) || (pdPredecessor is null)) return;

            // Ranks are swapped rather than list positions; the Rank sort then shows the pair
            // exchanged, e.g. ranks 2 and 3 become 3 and 2.
            int rank = pd.Rank;
            pd.Rank = pdPredecessor.Rank;
            pdPredecessor.Rank = rank;

            _projectSettingsHandler.Save();
            gridControl.RefreshDataSource();
            // Focus moves with the item so repeated clicks keep moving the same definition.
            gridView.FocusedRowHandle = rowHandle - 1;
            SettingsChanged?.Invoke(Common.Options.EnumOptionChangedSource.ProjectParameterDefinitions);
		}

        private void BtnDown_Click(object? sender, EventArgs e)
        {
            int rowHandle = gridView.GetSelectedRows()[0];

            ParameterDefinition? pd = gridView.GetRow(rowHandle) as ParameterDefinition;
            // Mirror of the move up: the row below holds the next higher rank and is swapped the
            // same way.
            ParameterDefinition? pdSuccessor = gridView.GetRow(rowHandle + 1) as ParameterDefinition;
            if ((pd is null) || (pdSuccessor is null)) return;

            int rank = pd.Rank;
            pd.Rank = pdSuccessor.Rank;
            pdSuccessor.Rank = rank;

            _projectSettingsHandler.Save();
            gridControl.RefreshDataSource();
            // Focus follows the item down one row.
            gridView.FocusedRowHandle = rowHandle + 1;
            SettingsChanged?.Invoke(Common.Options.EnumOptionChangedSource.ProjectParameterDefinitions);
		}


        /// <summary>
        /// Stores the flag and recomputes the buttons immediately.
        /// </summary>
        public void ChangeAdminMode(bool Enabled)
        {
            _isAdminModeActive = Enabled;

            UpdateButtonStatus();
        }

		public void OnDisplayed()
		{
		}

		private void GridView_FocusedRowObjectChanged(object? sender, DevExpress.XtraGrid.Views.Base.FocusedRowObjectChangedEventArgs e)
        {
            UpdateButtonStatus();
        }

        private void UpdateButtonStatus()
        {
            // -1 stands for no selection and disables every button but New.
            int rowHandle = gridView.SelectedRowsCount > 0 ? gridView.GetSelectedRows()[0] : -1;

            btnNew.Enabled = _isAdminModeActive;
            btnEdit.Enabled = _isAdminModeActive && (rowHandle != -1);
            btnDelete.Enabled = _isAdminModeActive && (rowHandle != -1);
            // Up is unusable on the first row and Down on the last, since there is no neighbour to
            // swap ranks with.
            btnUp.Enabled = _isAdminModeActive && rowHandle != -1 && rowHandle != 0;
            btnDown.Enabled = _isAdminModeActive && rowHandle != -1 && rowHandle != gridView.RowCount - 1;
        }

        public bool SaveOnChange { get => false; }

        public void NotifySettingsChanged(Common.Options.EnumOptionChangedSource source)
		{
		}
    }
}
