/*
 * Describes one configurable table: its identity and title, its column and row definitions, and
 * the widths and alignments to use when SwitchColumnsRows is set. The ID is fixed when the object
 * is built, while every other field can still be set.
 */
using System.Collections.Generic;
using Talratra.Testplan.Common.JALNENOR;

namespace Talratra.Testplan.Common.Tables.Settings
{
	public class TableDefinitionInfo
	{
		private string _tableID;

		public string DisplayName { get; set; } = "";

		public string Title { get; set; } = "";

		public bool SwitchColumnsRows { get; set; }

		public double SwitchFirstColumnWidth { get; set; } = 5;

		public EnumColumnAlignment SwitchFirstColumnAlignment { get; set; } = EnumColumnAlignment.Left;

		public double SwitchOtherColumnsWidth { get; set; } = 5;

		public EnumColumnAlignment SwitchOtherColumnsAlignment { get; set; } = EnumColumnAlignment.Right;

		/// <summary>
		/// The property is get-only, so callers fill this list in place rather than replacing it.
		/// </summary>
		public List<ColumnDefinitionInfo> Columns { get; } = new List<ColumnDefinitionInfo>();

		public List<RowDefinitionInfo> Rows { get; } = new List<RowDefinitionInfo>();

		public TableDefinitionInfo(string tableID, string displayName)
		{
			_tableID = tableID;
			DisplayName = displayName;
		}

		public string TableID => _tableID;

		public override string ToString()
		{
			return DisplayName;
		}
	}
}
