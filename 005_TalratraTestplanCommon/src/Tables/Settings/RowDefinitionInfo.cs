/*
 * Describes one table row that SortRowByRank orders by Rank; it defaults to left alignment and
 * empty Values.
 */
using Talratra.Testplan.Common.JALNENOR;

namespace Talratra.Testplan.Common.Tables.Settings
{
	public class RowDefinitionInfo
	{
		public string Id { get; set; }

		public int Rank { get; set; }

		public bool Header { get; set; }


		public EnumColumnAlignment Alignment { get; set; } = EnumColumnAlignment.Left;

		public string Values { get; set; } = "";
	}
}
