/*
 * Maps each EnumDimensionClass value to an upper-case internal name, which is the text stored in
 * tolerance settings files, and to a localized display name. The four entries are built on the
 * first call to GetList and kept in one static list, which every lookup goes through. Lookup by
 * internal name trims the input and ignores case, and falls back to the Length entry when nothing
 * matches.
 */
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.Extensions;
using Talratra.Testplan.Common.Properties;


namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
    public class DimensionClassInfo : IEnumTypeInfo
    {
        #region constructors

        /// <summary>
        /// The constructor is private, so the only instances are the four created in GetList. Id is
        /// the integer value of the enum member.
        /// </summary>
        private DimensionClassInfo(EnumDimensionClass type, string internalName, string displayName)
        {
            Id = (int) type;
            Type = type;
            DisplayName = displayName;
            InternalName = internalName;
        }
        #endregion

        #region properties

        private static List<DimensionClassInfo> _classList;

        public static List<DimensionClassInfo> GetList()
        {
            // The list is built once and the same instance is returned afterwards, so anything a
            // caller adds to or removes from it changes every later lookup.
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
        #endregion

        #region methods

        public static DimensionClassInfo GetByType(EnumDimensionClass type)
        {
            return GetList().FirstOrDefault(c => c.Type == type);
        }

        public static DimensionClassInfo GetByInternalName(string internalName)
        {
            DimensionClassInfo result = null;

            // Example: " angle " is trimmed to "angle" and matches "ANGLE" without regard to case.
            result = GetList().FirstOrDefault(c => c.InternalName.EqualsIgnoreCase(internalName.Trim()));
            if (result == null)
            {
                // An unknown name such as "WIDTH" yields the Length entry. Because that entry is
                // always in the list, this method does not return null for a name that matches
                // nothing.
                result = GetList().FirstOrDefault(c => c.InternalName.EqualsIgnoreCase("LENGTH"));
            }
            return result;
        }
        #endregion

        #region IEnumInfo Members

        public int Id { get; private set; }
        public EnumDimensionClass Type { get; private set; }
        public string DisplayName { get; private set; }
        public string InternalName { get; private set; }

        public override string ToString()
        {
            return DisplayName;
        }
        #endregion

    }
}
