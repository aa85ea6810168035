/*
 * Collapses one row of a TableLayoutPanel by setting its row height to zero and hiding the control
 * in each cell of that row. It returns the previous height, truncated to int (24.9 becomes 24), so
 * the caller can restore it.
 */
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Extensions
{
    public static class UIExtensions
    {
        public static int HideRow(this TableLayoutPanel tlp, int rowIndex)
        {
            RowStyle rowStyle = tlp.RowStyles[rowIndex];
            int result = (int)rowStyle.Height;
            rowStyle.Height = 0;

            for (int col = 0; col < tlp.ColumnCount; col++)
            {
                Control ctrl = tlp.GetControlFromPosition(col, rowIndex);
                if (ctrl != null)
                {
                    ctrl.Visible = false;
                }
            }

            return result;
        }
    }
}
