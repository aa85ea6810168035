/*
 * Maps the two set-definition kinds, precision-based and table-based, to the internal names
 * "PRECISION" and "TABLE" used in settings files and to localized display names. The entries are
 * created once, on first access to DefinitionTypes, and every lookup goes through that shared
 * list. Unlike DimensionClassInfo, a lookup by internal name has no fallback.
 */
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.Extensions;
using Talratra.Testplan.Common.Properties;

namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
    public class SetDefinitionTypeInfo
    {
        #region constructors

        /// <summary>
        /// The constructor is private, so the two entries built in DefinitionTypes are the only
        /// instances.
        /// </summary>
        private SetDefinitionTypeInfo(EnumSetDefinitionType type, string internalName, string displayName)
        {
            Type = type;
            DisplayName = displayName;
            InternalName = internalName;
        }
        #endregion

        #region properties

        private static List<SetDefinitionTypeInfo> _typeList;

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

        #endregion

        #region methods

        public static SetDefinitionTypeInfo GetByType(EnumSetDefinitionType type)
        {
            return DefinitionTypes.FirstOrDefault(t => t.Type == type);
        }

        /// <summary>
        /// The input is trimmed and compared without regard to case, so " table " finds the TABLE
        /// entry. A name that matches neither entry, such as "RANGE", returns null.
        /// </summary>
        public static SetDefinitionTypeInfo GetByInternalName(string internalName)
        {
            return DefinitionTypes.FirstOrDefault(t => t.InternalName.EqualsIgnoreCase(internalName.Trim()));
        }
        #endregion

        #region IEnumInfo Members

        public EnumSetDefinitionType Type { get; private set; }
        public string DisplayName { get; private set; }
        public string InternalName { get; private set; }

        public override string ToString()
        {
            return DisplayName;
        }
        #endregion
    }
}
