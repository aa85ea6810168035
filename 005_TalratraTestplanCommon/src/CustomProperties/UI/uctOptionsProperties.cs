/*
 * Options page where an administrator maintains two ordered lists of property definitions, common
 * ones and value ones, each shown in a read-only grid with buttons to add, edit, delete and move
 * entries. Init must run before any button is used: it resolves three specific settings handlers
 * by name from the common handler, restores the splitter position and binds each grid directly to
 * one of the property handler's lists. Every grid action changes those lists or their items in
 * place, saves through the property handler at once and then refreshes the grid. The control's own
 * Save only signals the change to the rest of the options dialog. UpdateButtonStatus recomputes
 * which buttons are enabled after admin mode changes, focus moves and list edits.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraGrid.Views.Base;
using Talratra.Testplan.Common.CustomProperties.Settings;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Options;
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.TestplanTypes;

namespace Talratra.Testplan.Common.CustomProperties.UI
{
	public partial class uctOptionsProperties : UserControl, IOptionsControl
	{

		/// <summary>
		/// Set only in Init. The other three are fetched by name from this handler and cast, so a
		/// handler missing under its name leaves the field null, and one of another type makes the
		/// cast throw.
		/// </summary>
		private ISettingsHandler _commonSettingsHandler;
		private CustomProperties.Settings.SettingsHandler _propertySettingsHandler;
		private Forms.Settings.SettingsHandler _formSettingsHandler;
		private TestplanTypes.Settings.SettingsHandler _testplanTypeSettingsHandler;

		/// <summary>
		/// Starts false, so all buttons stay disabled and Save does nothing until
		/// ChangeAdminMode(true) is called.
		/// </summary>
		private bool _isAdminModeActive = false;
		public event SettingsChangedHandler SettingsChanged;

		#region Initialization & Base Properties

		public uctOptionsProperties()
		{
			// The designer code subscribes no events, so every handler is attached here, after the
			// controls exist.
			InitializeComponent();

			gridViewCommon.FocusedRowObjectChanged += GridViewCommon_FocusedRowObjectChanged;
			gridViewValue.FocusedRowObjectChanged += GridViewValue_FocusedRowObjectChanged;

			btnNewValue.Click += BtnNewValue_Click;
			btnEditValue.Click += BtnEditValue_Click;
			btnDeleteValue.Click += BtnDeleteValue_Click;
			btnUpValue.Click += BtnUpValue_Click;
			btnDownValue.Click += BtnDownValue_Click;
			btnDownCommon.Click += BtnDownCommon_Click;
			btnUpCommon.Click += BtnUpCommon_Click;
			btnDeleteCommon.Click += BtnDeleteCommon_Click;
			btnEditCommon.Click += BtnEditCommon_Click;
			btnNewCommon.Click += BtnNewCommon_Click;

			splitterControl.SplitterMoved += SplitterControl_SplitterMoved;
		}

		public void Init(ISettingsHandler settingsHandler)
		{
			_commonSettingsHandler = settingsHandler;
			_propertySettingsHandler = (CustomProperties.Settings.SettingsHandler)_commonSettingsHandler.GetCustomSettingsHandlerByName("PropertiesSettingsHandler");
			_formSettingsHandler = (Forms.Settings.SettingsHandler)_commonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler");
			_testplanTypeSettingsHandler = (TestplanTypes.Settings.SettingsHandler)_commonSettingsHandler.GetCustomSettingsHandlerByName(TestplanTypes.Settings.SettingsHandler.SETTINGSHANDLER_NAME);

			// Reads the splitter position under the same key that SplitterControl_SplitterMoved
			// writes, falling back to 300 when nothing is stored.
			splitterControl.SplitterPosition = _formSettingsHandler.LoadSplitterSettings("Testplan.OptionsProperties.Splitter", 300);
			// The grids show the handler's own lists, so the grid actions only change these lists
			// and refresh the grid afterwards.
			gridControlCommon.DataSource = _propertySettingsHandler.CommonPropertyDefinitions;
			gridControlValue.DataSource = _propertySettingsHandler.ValuePropertyDefinitions;

			UpdateButtonStatus();
		}

		public string DisplayName
		{
			get { return Resources.Options_Section_Properties; }
		}

		public bool RestartRequired
		{
			get { return false; }
		}

		public void ChangeAdminMode(bool Enabled)
		{
			_isAdminModeActive = Enabled;
			UpdateButtonStatus();
		}

		public void Save()
		{
			// Outside admin mode no edit could have happened, so nothing is reset or announced.
			if (!_isAdminModeActive)
			{
				return;
			}

			// The definitions were already saved by each grid action; this only resets
			// ExportTypeInfo's type list and raises SettingsChanged with the TestStepProperties
			// source.
			ExportTypeInfo.ResetTypeList();
			SettingsChanged?.Invoke(EnumOptionChangedSource.TestStepProperties);
		}

		private void UpdateButtonStatus()
		{
			#region Common-Properties

			// Uses the first selected row, or -1 with no selection. With 3 rows and handle 2
			// selected, Down is disabled because 2 equals RowCount - 1, while Up stays enabled.
			int iRowHandle = gridViewCommon.SelectedRowsCount > 0 ? gridViewCommon.GetSelectedRows()[0] : -1;
			btnNewCommon.Enabled = _isAdminModeActive;
			btnEditCommon.Enabled = _isAdminModeActive && gridViewCommon.SelectedRowsCount > 0;
			btnDeleteCommon.Enabled = _isAdminModeActive && gridViewCommon.SelectedRowsCount > 0;
			btnDownCommon.Enabled = _isAdminModeActive && gridViewCommon.SelectedRowsCount > 0 && iRowHandle != gridViewCommon.RowCount - 1 && iRowHandle != -1;
			btnUpCommon.Enabled = _isAdminModeActive && gridViewCommon.SelectedRowsCount > 0 && iRowHandle != 0 && iRowHandle != -1;
			#endregion
			#region Value-Properties

			iRowHandle = gridViewValue.SelectedRowsCount > 0 ? gridViewValue.GetSelectedRows()[0] : -1;
			// Unlike the common grid, the value buttons depend on the row resolving to a
			// PropertyDefinition, and Edit and Delete are also refused for built-in definitions.
			PropertyDefinition pd = gridViewValue.GetRow(iRowHandle) as PropertyDefinition;
			btnNewValue.Enabled = _isAdminModeActive;
			btnEditValue.Enabled = _isAdminModeActive && pd != null && !pd.IsBuildIn;
			btnDeleteValue.Enabled = _isAdminModeActive && pd != null && !pd.IsBuildIn;
			btnDownValue.Enabled = _isAdminModeActive && pd != null && iRowHandle != gridViewValue.RowCount - 1 && iRowHandle != -1;
			btnUpValue.Enabled = _isAdminModeActive && pd != null && iRowHandle != 0 && iRowHandle != -1;
			#endregion
		}

		#endregion
		#region Common Properties Events

		private void BtnNewCommon_Click(object sender, EventArgs e)
		{
			NewProperty(gridControlCommon, _propertySettingsHandler.CommonPropertyDefinitions, false);
		}

		private void BtnEditCommon_Click(object sender, EventArgs e)
		{
			EditProperty(gridViewCommon, false);
		}

		private void BtnDeleteCommon_Click(object sender, EventArgs e)
		{
			DeleteProperty(gridViewCommon, _propertySettingsHandler.CommonPropertyDefinitions);
		}

		private void BtnUpCommon_Click(object sender, EventArgs e)
		{
			MoveUpProperty(gridViewCommon);
		}

		private void BtnDownCommon_Click(object sender, EventArgs e)
		{
			MoveDownProperty(gridViewCommon);
		}

		#endregion
		#region Value Properties Events

		private void BtnNewValue_Click(object sender, EventArgs e)
		{
			NewProperty(gridControlValue, _propertySettingsHandler.ValuePropertyDefinitions, true);
		}

		private void BtnEditValue_Click(object sender, EventArgs e)
		{
			EditProperty(gridViewValue, true);
		}

		private void BtnDeleteValue_Click(object sender, EventArgs e)
		{
			DeleteProperty(gridViewValue, _propertySettingsHandler.ValuePropertyDefinitions);
		}

		private void BtnUpValue_Click(object sender, EventArgs e)
		{
			MoveUpProperty(gridViewValue);
		}

		private void BtnDownValue_Click(object sender, EventArgs e)
		{
			MoveDownProperty(gridViewValue);
		}

		#endregion
		#region Grid Actions

		/// <summary>
		/// Cancelling the dialog changes nothing. The dialog is disposed and the buttons are
		/// refreshed whichever result it returns.
		/// </summary>
		private void NewProperty(DevExpress.XtraGrid.GridControl activeGridControl, List<PropertyDefinition> properties, bool valueMode)
		{
			frmProperty frm = new frmProperty(_formSettingsHandler, valueMode);
			if (frm.ShowDialog() == DialogResult.OK)
			{
				int rank = 0;
				// The new rank is one above the current maximum, or 0 for an empty list. With
				// ranks 0, 1 and 4, the new entry gets 5.
				if (properties.Count > 0)
				{
					rank = properties.Max(p => p.Rank) + 1;
				}

				PropertyDefinition newProperty = new PropertyDefinition
				{
					Id = Guid.NewGuid(),
					Rank = rank,
					DisplayName = frm.DisplayName,
					CalculationName = frm.CalculationName,
					TestStepType = frm.TestStepType,
					PropertyType = frm.PropertyType,
					IsValue = valueMode
				};
				newProperty.ListValues.AddRange(frm.ListValues);
				properties.Add(newProperty);
				_propertySettingsHandler.Save();
				activeGridControl.RefreshDataSource();
			}
			frm.Dispose();

			UpdateButtonStatus();
		}

		private void EditProperty(DevExpress.XtraGrid.Views.Grid.GridView activeGridView, bool valueMode)
		{
			// Takes the first selected row without checking that one exists; this relies on the
			// Edit buttons being enabled only when there is a selection.
			int iRowHandle = activeGridView.GetSelectedRows()[0];
			PropertyDefinition property = activeGridView.GetRow(iRowHandle) as PropertyDefinition;
			if (property == null)
			{
				return;
			}

			frmProperty frm = new frmProperty(_formSettingsHandler, valueMode);
			frm.Init(property);
			if (frm.ShowDialog() == DialogResult.OK)
			{
				// Updates the definition in place, so Id, Rank and IsValue keep their values,
				// while the list values are replaced as a whole.
				property.DisplayName = frm.DisplayName;
				property.CalculationName = frm.CalculationName;
				property.PropertyType = frm.PropertyType;
				property.TestStepType = frm.TestStepType;
				property.ListValues.Clear();
				property.ListValues.AddRange(frm.ListValues);
				_propertySettingsHandler.Save();

				// Only the edited row is redrawn, because the list itself keeps the same items.
				activeGridView.RefreshRow(iRowHandle);
			}
			frm.Dispose();
		}

		private void DeleteProperty(DevExpress.XtraGrid.Views.Grid.GridView activeGridView, List<PropertyDefinition> properties)
		{
			int iRowHandle = activeGridView.GetSelectedRows()[0];
			PropertyDefinition property = activeGridView.GetRow(iRowHandle) as PropertyDefinition;

			bool canDelete = true;
			// A definition used by a default value of any symbol cannot be removed. The loop stops
			// at the first match and shows an error instead of the confirmation.
			foreach (SymbolDefinition symbol in _testplanTypeSettingsHandler.Symbols)
			{
				if (symbol.DefaultValues.Any(v => v.PropertyDefinition.Id == property.Id))
				{
					canDelete = false;
					break;
				}
			}

			if (!canDelete)
			{
				XtraMessageBox.Show(Resources.Msg_ErrorSymbolWithPropertyFound, Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error);
				return;
			}

			DialogResult choice = XtraMessageBox.Show(Resources.Msg_DeleteProperty, Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
			if (choice == DialogResult.Yes)
			{
				properties.Remove(property);
				if (properties.Count > 0)
				{
					// Ranks are rebuilt from list positions. In the list A, B, C, deleting B
					// leaves A with rank 0 and C with rank 1.
					properties.ForEach(p => p.Rank = properties.IndexOf(p));
				}
				_propertySettingsHandler.Save();
				activeGridView.GridControl.RefreshDataSource();
			}

			UpdateButtonStatus();
		}

		/// <summary>
		/// Swaps only the Rank values of the selected definition and the one in the row above; the
		/// items keep their places in the list. If either row does not give a PropertyDefinition,
		/// it returns without any change.
		/// </summary>
		private void MoveUpProperty(DevExpress.XtraGrid.Views.Grid.GridView activeGridView)
		{
			int iRowHandle = activeGridView.GetSelectedRows()[0];

			PropertyDefinition property = activeGridView.GetRow(iRowHandle) as PropertyDefinition;
			PropertyDefinition propertyAbove = activeGridView.GetRow(iRowHandle - 1) as PropertyDefinition;
			if (property == null || propertyAbove == null)
			{
				return;
			}

			int tempRank = property.Rank;
			property.Rank = propertyAbove.Rank;
			propertyAbove.Rank = tempRank;
			_propertySettingsHandler.Save();

			activeGridView.GridControl.RefreshDataSource();
			// Moves focus to the row above, which triggers the focus event and so updates the
			// buttons for the new position.
			activeGridView.FocusedRowHandle = iRowHandle - 1;
		}

		private void MoveDownProperty(DevExpress.XtraGrid.Views.Grid.GridView activeGridView)
		{
			int iRowHandle = activeGridView.GetSelectedRows()[0];
			PropertyDefinition property = activeGridView.GetRow(iRowHandle) as PropertyDefinition;
			// Mirror of MoveUpProperty: the rank is exchanged with the row below, and focus then
			// moves to iRowHandle + 1.
			PropertyDefinition propertyBelow = activeGridView.GetRow(iRowHandle + 1) as PropertyDefinition;
			if (property == null || propertyBelow == null)
			{
				return;
			}

			int tempRank = property.Rank;
			property.Rank = propertyBelow.Rank;
			propertyBelow.Rank = tempRank;
			_propertySettingsHandler.Save();

			activeGridView.GridControl.RefreshDataSource();
			activeGridView.FocusedRowHandle = iRowHandle + 1;
		}

		#endregion
		#region GridViewChanged Private Method

		/// <summary>
		/// Both focus handlers call the same method, which recomputes the buttons of both grids
		/// together.
		/// </summary>
		private void GridViewValue_FocusedRowObjectChanged(object sender, FocusedRowObjectChangedEventArgs e)
		{
			UpdateButtonStatus();
		}

		private void GridViewCommon_FocusedRowObjectChanged(object sender, FocusedRowObjectChangedEventArgs e)
		{
			UpdateButtonStatus();
		}
		#endregion
		#region Other Events

		private void SplitterControl_SplitterMoved(object sender, EventArgs e)
		{
			// Saves the position at once, under the key that Init reads back.
			_formSettingsHandler.SaveSplitterSettings("Testplan.OptionsProperties.Splitter", splitterControl.SplitterPosition);
		}

		#endregion

		#region Not used

		public bool SaveOnChange
		{
			get
			{
				return true;
			}
		}

		public void NotifySettingsChanged(EnumOptionChangedSource source)
		{ }
		public void OnDisplayed()
		{ }

		#endregion
	}
}
