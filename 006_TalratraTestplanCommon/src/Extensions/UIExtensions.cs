/*
 * Collapses a TableLayoutPanel row by setting its style height to zero and hiding the control in
 * each of its cells, then returns the old height cast to int, so 25.7 becomes 25.
 */
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Extensions
{
	public static class UIExtensions
	{
		public static int HideRow(this TableLayoutPanel tlp, int rowIndex)
		{
			RowStyle rs = tlp.RowStyles[rowIndex];
			int oldHeight = (int)rs.Height;
			rs.Height = 0;
			for (int i = 0; i < tlp.ColumnCount; i++)
			{
				Control c = tlp.GetControlFromPosition(i, rowIndex);
				if (c != null)
				{
					c.Visible = false;
				}
			}
			return oldHeight;
		}
	}
}
