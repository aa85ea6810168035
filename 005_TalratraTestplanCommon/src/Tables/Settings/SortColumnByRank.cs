/*
 * Orders column definitions by ascending Rank; equal ranks compare as equal, and a null argument
 * throws.
 */
using System;
using System.Collections.Generic;

namespace Talratra.Testplan.Common.Tables.Settings
{
	public class SortColumnByRank : IComparer<ColumnDefinitionInfo>
	{
		public int Compare(ColumnDefinitionInfo x, ColumnDefinitionInfo y)
		{
			return x.Rank.CompareTo(y.Rank);
		}
	}
}
