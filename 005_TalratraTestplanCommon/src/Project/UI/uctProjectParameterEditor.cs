/*
 * Shows project parameters as rows of a single-record vertical grid and writes edited values back.
 * DisplayData rebuilds the rows, one InputValueEditorRow per parameter, skipping parameters whose
 * definition uses the Project_invalid source type. UpdateData pushes fresh values into the
 * existing rows, and Save copies each row's value into the ProjectParameter it holds.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraVerticalGrid.Rows;

namespace Talratra.Testplan.Common.Project.UI
{
    public partial class uctProjectParameterEditor : UserControl
    {
		#region Constructor
		public uctProjectParameterEditor()
        {
            InitializeComponent();

            Dock = DockStyle.Fill;
		}
		#endregion


		#region Public Methods

		public void DisplayData(List<ProjectParameter> parameterList)
        {
            var invalidSourceType = SourceTypeInfo.GetByKey(EnumSourceKey.Project_invalid);

            // TPWIN-898: Alle Zeilen entfernen
            gridParameter.Rows.Clear();

            //TPWIN-898: Definitionen ohne SourceType.invalid
            gridParameter.Rows.AddRange(parameterList.Where(p=>p.Definition.SourceType != invalidSourceType).Select(p=> new InputValueEditorRow(p, gridParameter)).ToArray());
		}

        public void UpdateData(List<ProjectParameter> parameterList)
        {
            ProjectParameter? p;
            foreach (InputValueEditorRow row in gridParameter.Rows)
            {
                // Rows are matched to parameters by definition reference; rows with no match keep
                // their current value, and parameters without a row are ignored.
                p = parameterList.FirstOrDefault(p => p.Definition == row.Parameter.Definition);
                if (p is not null)
                    row.Properties.Value = p.Value;                
            }
		}

        public void Save()
        {
            // Every row is an InputValueEditorRow because DisplayData is the only code shown that
            // adds rows.
            gridParameter.Rows.Cast<InputValueEditorRow>().ToList().ForEach(t => t.Parameter.Value = t.Properties.Value);
        }

		#endregion
	}
}
