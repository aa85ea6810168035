/*
 * Orders row definitions by ascending Rank, by the same rule as SortColumnByRank.
 */
using System.Collections.Generic;

namespace Talratra.Testplan.Common.Tables.Settings
{
	public class SortRowByRank : IComparer<RowDefinitionInfo>
	{
		public int Compare(RowDefinitionInfo x, RowDefinitionInfo y)
		{
			return x.Rank.CompareTo(y.Rank);
		}
	}
}
