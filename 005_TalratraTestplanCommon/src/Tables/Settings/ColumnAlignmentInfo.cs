/*
 * Pairs each column alignment value with a localized display name from the resources, and keeps
 * the three pairs in one static list that is built lazily, so a picker can show the names and map
 * a choice back to its type.
 */
using Talratra.Testplan.Common.JALNENOR;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.Tables.Settings
{
	public class ColumnAlignmentInfo
	{
		private static List<ColumnAlignmentInfo> _columnAlignmentInfos;

		private ColumnAlignmentInfo(EnumColumnAlignment alignmentType, string displayName)
		{
			AlignmentType = alignmentType;
			DisplayName = displayName;
		}

		public EnumColumnAlignment AlignmentType { get; }

		public string DisplayName { get; }

		public override string ToString()
		{
			return DisplayName;
		}

		public static ColumnAlignmentInfo GetByType(EnumColumnAlignment AlignmentType)
		{
			// Returns null for any value other than Center, Left or Right.
			return GetList().FirstOrDefault(t => t.AlignmentType == AlignmentType);
		}

		public static List<ColumnAlignmentInfo> GetList()
		{
			// The list is built on the first call, and later calls return the same instance.
			if (_columnAlignmentInfos == null)
			{
				_columnAlignmentInfos = new List<ColumnAlignmentInfo>();
				_columnAlignmentInfos.Add(new ColumnAlignmentInfo(EnumColumnAlignment.Center, Properties.Resources.ColumnAlignment_Center));
				_columnAlignmentInfos.Add(new ColumnAlignmentInfo(EnumColumnAlignment.Left, Properties.Resources.ColumnAlignment_Left));
				_columnAlignmentInfos.Add(new ColumnAlignmentInfo(EnumColumnAlignment.Right, Properties.Resources.ColumnAlignment_Right));
			}

			return _columnAlignmentInfos;
		}
	}
}
