/*
 * Describes the dimension types Length, Diameter, Radius, Angle and Other with a display name, Id
 * and short code, cached in one shared list. The Get...Types helpers assemble small subsets of
 * those cached entries for pickers that allow only some dimension types.
 */
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.Properties;

namespace Talratra.Testplan.Common.TestStep
{
    public class DimensionTypeInfo : IEnumTypeInfo
    {
        /// <summary>
        /// Built on the first GetList call and reused afterwards; resource names are read once at
        /// that time.
        /// </summary>
        private static List<DimensionTypeInfo> _typeList;

        private DimensionTypeInfo(EnumDimensionType type, string displayName, string shortCut)
        {
            // Id equals the enum's integer value, so it can be cast back to EnumDimensionType.
            Id = (int)type;
            DimensionType = type;
            DisplayName = displayName;
            ShortCut = shortCut;
        }

        public int Id { get; private set; }

        public EnumDimensionType DimensionType { get; private set; }

        public string DisplayName { get; private set; }

        /// <summary>
        /// Short code stored per type, e.g. "AD" for Diameter.
        /// </summary>
        public string ShortCut { get; private set; }

        public override string ToString()
        {
            return DisplayName;
        }

        public static List<DimensionTypeInfo> GetList()
        {
            if (_typeList == null)
            {
                _typeList = new List<DimensionTypeInfo>();
                _typeList.Add(new DimensionTypeInfo(EnumDimensionType.Length, Resources.DimensionType_Length, "L"));
                _typeList.Add(new DimensionTypeInfo(EnumDimensionType.Diameter, Resources.DimensionType_Diameter, "AD"));
                _typeList.Add(new DimensionTypeInfo(EnumDimensionType.Radius, Resources.DimensionType_Radius, "R"));
                _typeList.Add(new DimensionTypeInfo(EnumDimensionType.Angle, Resources.DimensionType_Angle, "W"));
                _typeList.Add(new DimensionTypeInfo(EnumDimensionType.Other, Resources.DimensionType_Other, "Q"));
            }

            return _typeList;
        }

        public static DimensionTypeInfo GetByType(EnumDimensionType type)
        {
            // Returns null for a type not in the list, which the subset helpers below would then
            // place in their result.
            return GetList().FirstOrDefault(t => t.DimensionType == type);
        }

        /// <summary>
        /// Each helper returns a new list, so callers may edit it, but its items are the shared
        /// cached instances.
        /// </summary>
        public static List<DimensionTypeInfo> GetDistanceTypes()
        {
            // Distance types are the three linear kinds, excluding Angle and Other.
            return new List<DimensionTypeInfo>
            {
                GetByType(EnumDimensionType.Length),
                GetByType(EnumDimensionType.Diameter),
                GetByType(EnumDimensionType.Radius),
            };
        }

        public static List<DimensionTypeInfo> GetLengthTypes()
        {
            return new List<DimensionTypeInfo>
            {
                GetByType(EnumDimensionType.Length),
            };
        }

        public static List<DimensionTypeInfo> GetDiameterTypes()
        {
            return new List<DimensionTypeInfo>
            {
                GetByType(EnumDimensionType.Diameter),
            };
        }

        public static List<DimensionTypeInfo> GetAngleTypes()
        {
            return new List<DimensionTypeInfo>
            {
                GetByType(EnumDimensionType.Angle),
            };
        }
    }
}
