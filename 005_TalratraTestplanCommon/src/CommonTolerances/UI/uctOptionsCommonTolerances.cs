/*
 * Shows tolerance classes, tolerance sets and the sets attached to the focused class in three
 * grids split across two panels. Init fetches two named sub-handlers from the common settings
 * handler, binds the class and set lists as grid data sources, restores the splitter position and
 * applies admin mode, so it must run before any button is used. Focus changes store the selected
 * class or set, and that selection plus the admin flag decides which buttons are enabled. Each
 * button handler opens a dialog, changes the lists through the tolerance settings handler, then
 * refreshes the affected grid.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Views.Base;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.Options;
using Talratra.Testplan.Common.Properties;

namespace Talratra.Testplan.Common.CommonTolerances.UI
{
	public partial class uctOptionsCommonTolerances : UserControl, IOptionsControl
	{
		private ISettingsHandler _commonSettingsHandler;
		/// <summary>
		/// Owns the class and set lists bound to the grids; every add, delete and save in this
		/// control goes through it.
		/// </summary>
		private CommonTolerances.Settings.SettingsHandler _commonToleranceSettings;
		/// <summary>
		/// Used for the splitter position and handed to every edit dialog.
		/// </summary>
		private Talratra.Testplan.Common.Forms.Settings.SettingsHandler _formSettingsHandler;
		/// <summary>
		/// Class behind the first selected row of the class grid, or null when no row is selected;
		/// it feeds the associated-set grid and the class button states.
		/// </summary>
		private ClassDefinition _selectedClassDefinition;
		private SetDefinition _selectedSetDefinition;
		/// <summary>
		/// True only while Init runs, so the SplitterMoved raised by restoring the position does
		/// not write the loaded value straight back.
		/// </summary>
		private bool _onInit;

		public event SettingsChangedHandler SettingsChanged;

		public delegate void SettingsChangedEventHandler(EnumOptionChangedSource source);

		/// <summary>
		/// Admin mode starts off; ChangeAdminMode sets it to the value it is passed.
		/// </summary>
		private bool _isAdminModeActive = false;

		public uctOptionsCommonTolerances()
		{
			// Handlers are attached only after InitializeComponent, because the grids and buttons
			// exist only from then on.
			InitializeComponent();

			gridViewClass.FocusedRowChanged += GridViewClass_FocusedRowChanged;
			gridViewClassSet.FocusedRowChanged += GridViewClassSet_FocusedRowChanged;
			gridViewSet.FocusedRowChanged += GridViewSet_FocusedRowChanged;

			// Both views turn the boolean BuildIn column into localized Global or User text.
			gridViewClass.CustomColumnDisplayText += GridViewClass_CustomColumnDisplayText;
			gridViewSet.CustomColumnDisplayText += GridViewSet_CustomColumnDisplayText;

			btnNewClass.Click += BtnNewClass_Click;
			btnEditClass.Click += BtnEditClass_Click;
			btnDeleteClass.Click += BtnDeleteClass_Click;

			btnNewSet.Click += BtnNewSet_Click;
			btnEditSet.Click += BtnEditSet_Click;
			btnDeleteSet.Click += BtnDeleteSet_Click;

			btnAddSet.Click += BtnAddSet_Click;
			btnRemoveSet.Click += BtnRemoveSet_Click;

			splitterControl.SplitterMoved += SplitterControl_SplitterMoved;
		}

    #region internalProps

    public string DisplayName => Resources.Options_Section_CommonTolerances;
    public bool RestartRequired => false;
    /// <summary>
    /// No separate save step is needed here: the edit handlers write through the tolerance settings
    /// handler, which is why Save below is empty.
    /// </summary>
    public bool SaveOnChange => false;

    #endregion

    #region public

    public void Init(ISettingsHandler commonSettingsHandler)
		{
			_onInit = true;

			_commonSettingsHandler = commonSettingsHandler;
			// A direct cast, so a handler of another type throws InvalidCastException here; a null
			// result fails on the next data source line instead.
			_commonToleranceSettings = (CommonTolerances.Settings.SettingsHandler)_commonSettingsHandler.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler");
			_formSettingsHandler = (Forms.Settings.SettingsHandler)(_commonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler"));

			gridControlClass.DataSource = _commonToleranceSettings.CommonToleranceClasses;
			gridControlSet.DataSource = _commonToleranceSettings.CommonToleranceSets;

			// The returned value replaces the designer's 232; the key is the same one
			// SplitterControl_SplitterMoved saves under.
			splitterControl.SplitterPosition = _formSettingsHandler.LoadSplitterSettings("Testplan.OptionsCommonTolerance.Splitter", 300);
			// Applies the current flag, so buttons start disabled unless ChangeAdminMode(true) was
			// called earlier.
			ChangeAdminMode(_isAdminModeActive);

			_onInit = false;
		}

		public void NotifySettingsChanged(EnumOptionChangedSource source)
		{
		}

		public void Save()
		{
		}

		/// <summary>
		/// Set buttons are recomputed first, then class buttons, which also recompute the Remove
		/// button of the associated-set grid.
		/// </summary>
		public void ChangeAdminMode(bool Enabled)
		{
			_isAdminModeActive = Enabled;
			EnableSetButtons();
			EnableClassButtons();
		}

		public void OnDisplayed()
		{
		}

		#endregion

		#region EventHandler

		private void BtnNewClass_Click(object sender, EventArgs e)
		{
			frmEditToleranceClass toleranceClass = new frmEditToleranceClass(_formSettingsHandler);
			if (toleranceClass.ShowDialog() == DialogResult.OK)
			{
				// The class is created with id -1 and not built in before AddNewClass receives it.
				ClassDefinition newClass = new ClassDefinition(-1, toleranceClass.ClassName, false);
				_commonToleranceSettings.AddNewClass(newClass);
				gridControlClass.RefreshDataSource();

				int i;
				int j;

				// Looks up the row whose Id equals newClass.Id after AddNewClass; for rows
				// [built-in id 1, user id 5] and Id 5 the focus moves to row 1, and with no match
				// it falls back to row 0.
				j = 0;
				for (i = 0; i < gridViewClass.RowCount; i++)
				{
					var focusedClass = gridViewClass.GetRow(i) as ClassDefinition;
					if (!focusedClass.BuildIn && focusedClass.Id == newClass.Id)
					{
						j = i;
						break;
					}
				}
				gridViewClass.FocusedRowHandle = j;
			}
		}

		private void BtnEditClass_Click(object sender, EventArgs e)
		{
			// The button is enabled only for a selected non-built-in class, which keeps index 0 of
			// the selection in range.
			int rowHandle = gridViewClass.GetSelectedRows()[0];
			ClassDefinition focusedClass = gridViewClass.GetRow(rowHandle) as ClassDefinition;

			frmEditToleranceClass toleranceClass = new frmEditToleranceClass(_formSettingsHandler);
			toleranceClass.Init(focusedClass.Name);
			if (toleranceClass.ShowDialog() == DialogResult.OK)
			{
				if (!focusedClass.BuildIn)
				{
					focusedClass.Name = toleranceClass.ClassName;
					_commonToleranceSettings.Save();
					// Only the edited row is redrawn; the list itself did not change.
					gridViewClass.RefreshRow(rowHandle);
				}
			}
		}

		private void BtnDeleteClass_Click(object sender, EventArgs e)
		{
			if (XtraMessageBox.Show(Resources.Msg_DeleteToleranceClass, Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;

			ClassDefinition focusedClass = gridViewClass.GetRow(gridViewClass.GetSelectedRows()[0]) as ClassDefinition;
			_commonToleranceSettings.DeleteClass(focusedClass);
			gridControlClass.RefreshDataSource();

			// The selection is read again after the refresh, because the deleted row's place may
			// now hold another class or nothing, and the associated grid and buttons must follow
			// it.
			_selectedClassDefinition = gridViewClass.GetSelectedRows().Length > 0 ? gridViewClass.GetRow(gridViewClass.GetSelectedRows()[0]) as ClassDefinition : null;
			gridControlClassSet.DataSource = _selectedClassDefinition?.Sets;
			EnableClassButtons();
		}

		private void BtnAddSet_Click(object sender, EventArgs e)
		{
			ClassDefinition focusedClass = gridViewClass.GetRow(gridViewClass.GetSelectedRows()[0]) as ClassDefinition;
			frmSelectToleranceSet frmSelectSets = new frmSelectToleranceSet(_formSettingsHandler);
			// The dialog receives all sets plus the class's current sets; each set it returns is
			// appended to the class's list.
			frmSelectSets.Init(_commonToleranceSettings.CommonToleranceSets, focusedClass.Sets);
			if (frmSelectSets.ShowDialog() == DialogResult.OK)
			{
				frmSelectSets.SelectedSets.ForEach(s => { focusedClass.Sets.Add(s); });
				_commonToleranceSettings.Save();
				gridControlClassSet.RefreshDataSource();
			}
		}

		private void BtnRemoveSet_Click(object sender, EventArgs e)
		{
			// Both rows are read before the confirmation, so the removal applies to what was
			// selected when the button was clicked.
			SetDefinition focusedSet = gridViewClassSet.GetRow(gridViewClassSet.GetSelectedRows()[0]) as SetDefinition;
			ClassDefinition focusedClass = gridViewClass.GetRow(gridViewClass.GetSelectedRows()[0]) as ClassDefinition;

			if (XtraMessageBox.Show(Resources.Msg_Confirm_DeleteToleranceRelation, Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;

			// Only the link is dropped; the set stays in the global set list.
			focusedClass.Sets.Remove(focusedSet);
			_commonToleranceSettings.Save();
			gridControlClassSet.RefreshDataSource();
			EnableAssSetButtons();
		}

		private void BtnNewSet_Click(object sender, EventArgs e)
		{
			frmEditToleranceSet frmToleranceSet = new frmEditToleranceSet(_formSettingsHandler, _commonSettingsHandler);
			frmToleranceSet.Init();
			if (frmToleranceSet.ShowDialog() == DialogResult.OK)
			{
				SetDefinition set = new SetDefinition(-1, frmToleranceSet.SetName, frmToleranceSet.DimensionClass, frmToleranceSet.Unit, frmToleranceSet.DefinitionType, frmToleranceSet.BuildIn);

				// Only the row list matching the definition type is copied; any other type copies
				// neither list.
				switch (set.DefinitionType.Type)
				{
					case EnumSetDefinitionType.TableBased:
						set.TableRows.AddRange(frmToleranceSet.TableRows);
						break;

					case EnumSetDefinitionType.PrecisionBased:
						set.PrecisionRows.AddRange(frmToleranceSet.PrecisionRows);
						break;
				}

				// With the dimension type inactive the set stores Other, so the field is never
				// left unset.
				if (frmToleranceSet.DimensionTypeActive)
				{
					set.DimensionTypeActive = true;
					set.DimensionType = frmToleranceSet.DimensionType.DimensionType;
				}
				else
				{
					set.DimensionTypeActive = false;
					set.DimensionType = Common.TestStep.EnumDimensionType.Other;
				}

				set.FilterDefinitions.Clear();
				set.FilterDefinitions.AddRange(frmToleranceSet.PropertyFilters);

				_commonToleranceSettings.AddNewSet(set);
				gridControlSet.RefreshDataSource();

				int i;
				int j;

				// Same focus lookup as for a new class, matching on set.Id after AddNewSet and
				// falling back to row 0.
				j = 0;
				for (i = 0; i < gridViewSet.RowCount; i++)
				{
					var focusedClass = gridViewSet.GetRow(i) as SetDefinition;
					if (!focusedClass.BuildIn && focusedClass.Id == set.Id)
					{
						j = i;
						break;
					}
				}
				gridViewSet.FocusedRowHandle = j;
			}
		}

		private void BtnEditSet_Click(object sender, EventArgs e)
		{
			int rowHandle = gridViewSet.GetSelectedRows()[0];
			SetDefinition focusedSet = gridViewSet.GetRow(rowHandle) as SetDefinition;

			frmEditToleranceSet frmToleranceSet = new frmEditToleranceSet(_formSettingsHandler, _commonSettingsHandler);
			frmToleranceSet.Init(focusedSet);
			// The dialog opens even for a built-in set, but its result is applied only when the
			// set is not built in; the non-short-circuit & still evaluates ShowDialog first.
			if (frmToleranceSet.ShowDialog() == DialogResult.OK & !focusedSet.BuildIn)
			{
				focusedSet.Name = frmToleranceSet.SetName;
				focusedSet.DimensionClass = frmToleranceSet.DimensionClass;
				focusedSet.DefinitionType = frmToleranceSet.DefinitionType;
				focusedSet.BuildIn = frmToleranceSet.BuildIn;
				focusedSet.Unit = frmToleranceSet.Unit;

				// Only the list for the new definition type is cleared and refilled; the other row
				// list keeps its previous contents.
				switch (focusedSet.DefinitionType.Type)
				{
					case EnumSetDefinitionType.TableBased:
						focusedSet.TableRows.Clear();
						focusedSet.TableRows.AddRange(frmToleranceSet.TableRows);
						break;

					case EnumSetDefinitionType.PrecisionBased:
						focusedSet.PrecisionRows.Clear();
						focusedSet.PrecisionRows.AddRange(frmToleranceSet.PrecisionRows);
						break;
				}

				if (frmToleranceSet.DimensionTypeActive)
				{
					focusedSet.DimensionTypeActive = true;
					focusedSet.DimensionType = frmToleranceSet.DimensionType.DimensionType;
				}
				else
				{
					focusedSet.DimensionTypeActive = false;
					focusedSet.DimensionType = Common.TestStep.EnumDimensionType.Other;
				}

				focusedSet.FilterDefinitions.Clear();
				focusedSet.FilterDefinitions.AddRange(frmToleranceSet.PropertyFilters);

				_commonToleranceSettings.Save();
				// Saving happens before the row is redrawn, so the grid shows the stored values.
				gridViewSet.RefreshRow(rowHandle);
			}
		}

		private void BtnDeleteSet_Click(object sender, EventArgs e)
		{
			// The resource text contains the literal characters {\n}, which are replaced by real
			// line breaks before display.
			if (XtraMessageBox.Show(Resources.Msg_DeleteToleranceSet.Replace(@"{\n}", Environment.NewLine), Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;

			SetDefinition focusedSet = gridViewSet.GetRow(gridViewSet.GetSelectedRows()[0]) as SetDefinition;
			_commonToleranceSettings.DeleteSet(focusedSet);
			gridControlSet.RefreshDataSource();

			// Re-reads the selection after removal so the set buttons reflect whatever row is now
			// selected, or disable when none is.
			_selectedSetDefinition = gridViewSet.GetSelectedRows().Length > 0 ? gridViewSet.GetRow(gridViewSet.GetSelectedRows()[0]) as SetDefinition : null;
			EnableSetButtons();
		}

		private void GridViewClass_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
		{
			_selectedClassDefinition = gridViewClass.GetSelectedRows().Length > 0 ? gridViewClass.GetRow(gridViewClass.GetSelectedRows()[0]) as ClassDefinition : null;
			// The associated grid is rebound to the newly focused class's Sets, or emptied when no
			// class is selected.
			gridControlClassSet.DataSource = _selectedClassDefinition?.Sets;
			EnableClassButtons();
		}

		private void GridViewClassSet_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
		{
			EnableAssSetButtons();
		}

		private void GridViewSet_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
		{
			_selectedSetDefinition = gridViewSet.GetSelectedRows().Length > 0 ? gridViewSet.GetRow(gridViewSet.GetSelectedRows()[0]) as SetDefinition : null;
			EnableSetButtons();
		}

		private void GridViewSet_CustomColumnDisplayText(object sender, CustomColumnDisplayTextEventArgs e)
		{
			if (e.Column.FieldName != "BuildIn") return;

			// The cast assumes BuildIn values are non-null booleans.
			if ((bool)e.Value)
				e.DisplayText = Resources.Options_Tolerances_Global;
			else
				e.DisplayText = Resources.Options_Tolerances_User;
		}

		private void GridViewClass_CustomColumnDisplayText(object sender, CustomColumnDisplayTextEventArgs e)
		{
			if (e.Column.FieldName != "BuildIn") return;

			if ((bool)e.Value)
				e.DisplayText = Resources.Options_Tolerances_Global;
			else
				e.DisplayText = Resources.Options_Tolerances_User;
		}

		private void SplitterControl_SplitterMoved(object sender, EventArgs e)
		{
			// Positions set during Init are not persisted; only user moves afterwards are saved.
			if (_onInit) return;
			_formSettingsHandler.SaveSplitterSettings("Testplan.OptionsCommonTolerance.Splitter", splitterControl.SplitterPosition);
		}

		#endregion

		#region private

		private void EnableAssSetButtons()
		{
			// Remove needs admin mode, a selected class that is not built in, and at least one
			// selected row in the associated-set grid.
			btnRemoveSet.Enabled = (_isAdminModeActive && _selectedClassDefinition != null && !_selectedClassDefinition.BuildIn) && gridViewClassSet.SelectedRowsCount > 0;
		}

		private void EnableSetButtons()
		{
			// Creating a set needs only admin mode; editing and deleting also need a selected set
			// that is not built in.
			btnNewSet.Enabled = (_isAdminModeActive);
			btnEditSet.Enabled = (_isAdminModeActive && _selectedSetDefinition != null && !_selectedSetDefinition.BuildIn);
			btnDeleteSet.Enabled = (_isAdminModeActive && _selectedSetDefinition != null && !_selectedSetDefinition.BuildIn);
		}

		private void EnableClassButtons()
		{
			// Class buttons follow the same rule as set buttons, and adding a set to a class
			// requires a non-built-in class as well.
			btnNewClass.Enabled = (_isAdminModeActive);
			btnEditClass.Enabled = (_isAdminModeActive && _selectedClassDefinition != null && !_selectedClassDefinition.BuildIn);
			btnDeleteClass.Enabled = (_isAdminModeActive && _selectedClassDefinition != null && !_selectedClassDefinition.BuildIn);
			btnAddSet.Enabled = (_isAdminModeActive && _selectedClassDefinition != null && !_selectedClassDefinition.BuildIn);

			EnableAssSetButtons();
		}

		#endregion
	}
}
