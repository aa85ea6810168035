/*
 * Provides a fixed, lazily built catalogue of the two tolerance set types, precision based and
 * table based. Each type has an internal name stored in settings files and a display name taken
 * from resources.
 */
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.Properties;

namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
	public class SetDefinitionTypeInfo
	{
		private static List<SetDefinitionTypeInfo> _typeList;

		private SetDefinitionTypeInfo(EnumSetDefinitionType type, string internalName, string displayName)
		{
			Type = type;
			DisplayName = displayName;
			InternalName = internalName;
		}

		public EnumSetDefinitionType Type { get; private set; }

		public string DisplayName { get; private set; }

		public string InternalName { get; private set; }

		public override string ToString()
		{
			return DisplayName;
		}

		/// <summary>
		/// Built on the first read and cached in _typeList; the private constructor makes this list
		/// the only source of instances.
		/// </summary>
		public static List<SetDefinitionTypeInfo> DefinitionTypes
		{
			get
			{
				if (_typeList == null)
				{
					_typeList = new List<SetDefinitionTypeInfo>();
					_typeList.Add(new SetDefinitionTypeInfo(EnumSetDefinitionType.PrecisionBased, "PRECISION", Resources.Options_Tolerances_TypePrecision));
					_typeList.Add(new SetDefinitionTypeInfo(EnumSetDefinitionType.TableBased, "TABLE", Resources.Options_Tolerances_TypeTable));
				}
				return _typeList;
			}
		}

		public static SetDefinitionTypeInfo GetByType(EnumSetDefinitionType type)
		{
			return DefinitionTypes.FirstOrDefault(t => t.Type == type);
		}

		/// <summary>
		/// Matching trims the input and ignores case. Unlike DimensionClassInfo, there is no
		/// fallback, so an unknown name returns null.
		/// </summary>
		public static SetDefinitionTypeInfo GetByInternalName(string internalName)
		{
			return DefinitionTypes.FirstOrDefault(t => string.Equals(t.InternalName, internalName.Trim(), System.StringComparison.OrdinalIgnoreCase));
		}
	}
}
