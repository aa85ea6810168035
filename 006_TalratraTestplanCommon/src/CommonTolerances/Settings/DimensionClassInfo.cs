/*
 * Provides a fixed, lazily built catalogue of four dimension classes. Each entry pairs an enum
 * value with an internal name used in settings files and a display name taken from resources; the
 * private constructor leaves GetList as the only place that creates entries.
 */
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.Properties;

namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
	public class DimensionClassInfo : IEnumTypeInfo
	{
		private static List<DimensionClassInfo> _classList;

		public int Id { get; private set; }

		public EnumDimensionClass Type { get; private set; }

		public string DisplayName { get; private set; }

		public string InternalName { get; private set; }

		private DimensionClassInfo(EnumDimensionClass type, string internalName, string displayName)
		{
			// Id is the numeric value of the enum, which IEnumTypeInfo readers such as
			// TestValue.NativeValue pass on as a string.
			Id = (int)type;
			Type = type;
			DisplayName = displayName;
			InternalName = internalName;
		}

		public override string ToString()
		{
			return DisplayName;
		}

		/// <summary>
		/// Built on the first call and cached in _classList, so the display names are read from
		/// resources only once.
		/// </summary>
		public static List<DimensionClassInfo> GetList()
		{
			if (_classList == null)
			{
				_classList = new List<DimensionClassInfo>();
				_classList.Add(new DimensionClassInfo(EnumDimensionClass.Length, "LENGTH", Resources.DimensionClassLength));
				_classList.Add(new DimensionClassInfo(EnumDimensionClass.BrokenEdges, "BROKEEDGES", Resources.DimensionClassBrokeEdges));
				_classList.Add(new DimensionClassInfo(EnumDimensionClass.Angle, "ANGLE", Resources.DimensionClassAngle));
				_classList.Add(new DimensionClassInfo(EnumDimensionClass.Undefined, "UNDEFINED", Resources.DimensionClassUndefined));
			}
			return _classList;
		}

		public static DimensionClassInfo GetByType(EnumDimensionClass type)
		{
			return GetList().FirstOrDefault(c => c.Type == type);
		}

		/// <summary>
		/// Matching trims the input and ignores case, so " angle " finds Angle; an unknown name
		/// falls back to the LENGTH entry instead of returning null.
		/// </summary>
		public static DimensionClassInfo GetByInternalName(string internalName)
		{
			DimensionClassInfo retVal = null;
			retVal = GetList().FirstOrDefault(c => string.Equals(c.InternalName, internalName.Trim(), System.StringComparison.OrdinalIgnoreCase));
			if (retVal == null)
				retVal = GetList().FirstOrDefault(c => string.Equals(c.InternalName, "LENGTH", System.StringComparison.OrdinalIgnoreCase));
			return retVal;
		}
	}
}
