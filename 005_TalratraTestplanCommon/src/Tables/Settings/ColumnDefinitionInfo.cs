/*
 * Describes one table column; SortColumnByRank orders columns by Rank, and the text fields default
 * to empty strings rather than null.
 */
using Talratra.Testplan.Common.JALNENOR;

namespace Talratra.Testplan.Common.Tables.Settings
{
	public class ColumnDefinitionInfo
	{
		public string Id { get; set; }

		public string Name { get; set; } = "";

		public double Width { get; set; } = 20;

		public int Rank { get; set; }

		public string FormatString { get; set; } = "";

		public EnumColumnAlignment Alignment { get; set; }

		public string ValueLine1 { get; set; } = "";

		public string ValueLine2 { get; set; } = "";
	}
}
