/*
 * Lets the user edit a list of property filter definitions in a grid and hand the result back
 * through Filters. Init copies the caller's list into _filters and wraps each definition in a
 * FilterItem in _filterItems, which is the grid's data source. The new, edit and delete handlers
 * keep both lists in step and then make the grid re-read its data. New and edit open
 * frmEditPropertyFilter and offer only value property definitions that no filter uses yet. The
 * caller reads Filters after the dialog closes with OK.
 */
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.CustomProperties.Settings;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using SettingsHandler = Talratra.Testplan.Common.CustomProperties.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.CommonTolerances.UI
{
	public partial class frmPropertyFilters : XtraForm
	{
		private ISettingsHandler _mainSettingsHandler;
		private SettingsHandler _propertiesSettingsHandler;
		private List<FilterItem> _filterItems = new List<FilterItem>();
		private List<PropertyFilterDefinition> _filters = new List<PropertyFilterDefinition>();
		private FilterItem _selectedFilterItem;

		public frmPropertyFilters(ISettingsHandler mainSettingsHandler)
		{
			InitializeComponent();
			_mainSettingsHandler = mainSettingsHandler;
			// The cast uses `as`, so this field is null when the handler found under this name is
			// not this SettingsHandler type.
			_propertiesSettingsHandler = _mainSettingsHandler.GetCustomSettingsHandlerByName("PropertiesSettingsHandler") as SettingsHandler;
			viewItems.FocusedRowChanged += ViewItems_FocusedRowChanged;
		}

		private void ViewItems_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
		{
			// When no row is focused the cast gives null, and that disables the edit and delete
			// buttons.
			_selectedFilterItem = viewItems.GetRow(e.FocusedRowHandle) as FilterItem;
			UpdateButtonStatus();
		}

		public void Init(List<PropertyFilterDefinition> filters)
		{
			// Adds and deletes change only this copy, so the caller's list stays as it was until
			// the caller reads Filters.
			_filters = filters.ToList();
			// Items are appended without clearing, so Init is meant to be called once.
			_filters.ForEach(d => _filterItems.Add(new FilterItem(d)));
			gridFilterItems.DataSource = _filterItems;
			UpdateButtonStatus();
		}

		public List<PropertyFilterDefinition> Filters
		{
			get
			{
				return _filters;
			}
		}

		private void UpdateButtonStatus()
		{
			btnEditFilter.Enabled = _selectedFilterItem != null;
			btnDeleteFilter.Enabled = _selectedFilterItem != null;
		}

		private void btnEditFilter_Click(object sender, System.EventArgs e)
		{
			if (_selectedFilterItem == null)
			{
				return;
			}

			List<PropertyDefinition> definitions = _filters.Select(f => f.PropertyDefinition).ToList();
			// Except compares by default equality. For example, with value definitions A, B and C
			// and filters on A and B, editing the filter on B offers C, and the next line adds B
			// back.
			List<PropertyDefinition> definitionsToShow = _propertiesSettingsHandler.ValuePropertyDefinitions.Except(definitions).ToList();
			definitionsToShow.Add(_selectedFilterItem.FilterDefinition.PropertyDefinition);
			frmEditPropertyFilter frmFilter = new frmEditPropertyFilter(_mainSettingsHandler);
			frmFilter.Init(definitionsToShow);
			frmFilter.ShowData(_selectedFilterItem.FilterDefinition);
			if (frmFilter.ShowDialog() == DialogResult.OK)
			{
				frmFilter.Save(_selectedFilterItem.FilterDefinition);
				_selectedFilterItem.Refresh();
				gridFilterItems.RefreshDataSource();
			}
		}

		private void btnNewFilter_Click(object sender, System.EventArgs e)
		{
			List<PropertyDefinition> definitions = _filters.Select(f => f.PropertyDefinition).ToList();
			List<PropertyDefinition> definitionsToShow = _propertiesSettingsHandler.ValuePropertyDefinitions.Except(definitions).ToList();
			// Every value property already has a filter, so there is nothing left to add.
			if (definitionsToShow.Count == 0)
			{
				XtraMessageBox.Show(Properties.Resources.Message_NotFiltersAvailable, Properties.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error);
				return;
			}
			frmEditPropertyFilter frmFilter = new frmEditPropertyFilter(_mainSettingsHandler);
			frmFilter.Init(definitionsToShow);
			if (frmFilter.ShowDialog() == DialogResult.OK)
			{
				PropertyFilterDefinition filter = new PropertyFilterDefinition();
				frmFilter.Save(filter);
				_filters.Add(filter);
				// A List raises no change events, so RefreshDataSource is needed before the new
				// row appears.
				_filterItems.Add(new FilterItem(filter));
				gridFilterItems.RefreshDataSource();
			}
		}

		private void btnDeleteFilter_Click(object sender, System.EventArgs e)
		{
			if (_selectedFilterItem == null)
			{
				return;
			}
			if (XtraMessageBox.Show(Properties.Resources.Message_ConfirmDeletionOfFilter, Properties.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
			{
				return;
			}
			_filters.Remove(_selectedFilterItem.FilterDefinition);
			_filterItems.Remove(_selectedFilterItem);
			gridFilterItems.RefreshDataSource();
			// The focused row is read again after the removal so the buttons match what is left.
			// If the grid is now empty, this gives null and both buttons are disabled.
			_selectedFilterItem = viewItems.GetRow(viewItems.FocusedRowHandle) as FilterItem;
			UpdateButtonStatus();
		}

		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			DialogResult = DialogResult.Cancel;
			Close();
		}

		private void btnOK_Click(object sender, System.EventArgs e)
		{
			DialogResult = DialogResult.OK;
			Close();
		}
	}
}
