/*
 * Builds one vertical-grid editor row for a project parameter. The constructor copies the
 * parameter's display name and value into the row, keeps the parameter for later lookup, and picks
 * an in-place editor from the parameter's type. Each row adds its own new repository item to the
 * grid, so three numeric rows register three separate spin editors.
 */
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraVerticalGrid;
using DevExpress.XtraVerticalGrid.Rows;

namespace Talratra.Testplan.Common.Project.UI
{
    public class InputValueEditorRow : EditorRow
    {
        public InputValueEditorRow(ProjectParameter parameter, VGridControl grid)
        {
            Parameter = parameter;
            this.Properties.Caption = parameter.Definition.DisplayName;
            this.Properties.Value = parameter.Value;

            // Double and Integer both get a spin editor limited to -10000..10000 and differ only
            // in whether fractions are allowed. Types without a case here keep the grid's default
            // editor.
            switch (parameter.Definition.ParameterType)
            {
                case EnumParameterType.Double:
                    var spedDbl = grid.RepositoryItems.Add("SpinEdit") as RepositoryItemSpinEdit;
                    spedDbl.MinValue = -10000;
                    spedDbl.MaxValue = 10000;
                    spedDbl.IsFloatValue = true;

                    this.Properties.RowEdit = spedDbl;
                    break;

                case EnumParameterType.Integer:
                    var spedInt = grid.RepositoryItems.Add("SpinEdit") as RepositoryItemSpinEdit;
                    spedInt.MinValue = -10000;
                    spedInt.MaxValue = 10000;
                    spedInt.IsFloatValue = false;

                    this.Properties.RowEdit = spedInt;
                    break;

                case EnumParameterType.Bool:
                    var chbEdit = grid.RepositoryItems.Add("CheckEdit") as RepositoryItemCheckEdit;

                    this.Properties.RowEdit = chbEdit;
                    break;

                case EnumParameterType.Date:
                    var txtDateEdit = grid.RepositoryItems.Add("DateEdit") as RepositoryItemDateEdit;

                    this.Properties.RowEdit = txtDateEdit;
                    break;
            }
        }

        public ProjectParameter Parameter { get; set; }
    }
}
