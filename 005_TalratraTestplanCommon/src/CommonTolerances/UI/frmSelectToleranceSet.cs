/*
 * Lets the user pick one or more tolerance sets to add. Init shows the sets from setList that are
 * not in usedSets and are not built in. The caller reads SelectedSets after Select closes the form
 * with OK.
 */
using DevExpress.XtraGrid.Views.Grid;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.CommonTolerances.UI
{
	public partial class frmSelectToleranceSet : XtraFormExt
	{
		private List<SetDefinition> _setList;
		private List<SetDefinition> _usedSets;

		public frmSelectToleranceSet(SettingsHandler formSettings)
		{
			_formSettingsHandler = formSettings;
			WINDOWNAME = "Testplan.SelectToleranceSet";
			base.InitializeComponent();
			InitializeComponent();
			Icon = Resources.logo;
			this.btnSelect.Click += BtnSelect_Click;
			this.btnCancel.Click += BtnCancel_Click;
			this.gridViewGroup.SelectionChanged += GridViewGroup_SelectionChanged;
		}

		public void Init(List<SetDefinition> setList, List<SetDefinition> usedSets)
		{
			_setList = setList;
			_usedSets = usedSets;
			// This is a deferred query that the grid enumerates, so Except uses default equality.
			// For example, with sets A, B and C, A in use and C built in, only B is listed.
			this.gridControlGroup.DataSource = _setList.Except(_usedSets).Where(s => s.BuildIn == false);

		}

		public List<SetDefinition> SelectedSets
		{
			get
			{
				List<SetDefinition> selectedSets = new List<SetDefinition>();
				foreach (int iRow in this.gridViewGroup.GetSelectedRows())
				{
					// Each handle from GetSelectedRows is mapped back to its SetDefinition, so the
					// list follows selection order.
					selectedSets.Add((SetDefinition)this.gridViewGroup.GetRow(iRow));
				}
				return selectedSets;
			}
		}

		private void BtnSelect_Click(object sender, System.EventArgs e)
		{
			DialogResult = DialogResult.OK;
			Close();
		}

		private void BtnCancel_Click(object sender, System.EventArgs e)
		{
			DialogResult = DialogResult.Cancel;
			Close();
		}

		private void GridViewGroup_SelectionChanged(object sender, DevExpress.Data.SelectionChangedEventArgs e)
		{
			// Select stays enabled only while at least one row is selected.
			btnSelect.Enabled = this.gridViewGroup.SelectedRowsCount > 0;
		}
	}
}
