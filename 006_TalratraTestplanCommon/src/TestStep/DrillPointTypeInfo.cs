/*
 * Pairs each drill point type with a localized display name so the value can be offered in a
 * selectable list and converted back. GetList builds the three entries on its first call and keeps
 * them in a static field. GetByType searches that same list, so both methods hand out the same
 * instances. The DisplayType attributes mark the property that holds the value, the method that
 * gives the list and the method that converts a value.
 */
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.TestStep.Attributes;

namespace Talratra.Testplan.Common.TestStep
{
    public class DrillPointTypeInfo : IEnumTypeInfo
    {
        /// <summary>
        /// Stays null until GetList first runs. Every later call returns this one list object, so a
        /// change a caller makes to it is seen by all later callers.
        /// </summary>
        private static List<DrillPointTypeInfo> _typeList;

        private DrillPointTypeInfo(EnumDrillPointType type, string displayName)
        {
            // Id is the enum value cast to int.
            Id               = (int)type;
            DrillPointType   = type;
            DisplayName      = displayName;
        }

        public int Id { get; private set; }

        [DisplayType(EnumDisplayElementType.TypeProperty)]
        public EnumDrillPointType DrillPointType { get; private set; }

        public string DisplayName { get; private set; }

        public override string ToString()
        {
            return DisplayName;
        }

        [DisplayType(EnumDisplayElementType.ListFunction)]
        public static List<DrillPointTypeInfo> GetList()
        {
            if (_typeList == null)
            {
                _typeList = new List<DrillPointTypeInfo>();
                _typeList.Add(new DrillPointTypeInfo(EnumDrillPointType.Undefined, Properties.Resources.DrillPointType_Undefined));
                _typeList.Add(new DrillPointTypeInfo(EnumDrillPointType.Flat,      Properties.Resources.DrillPointType_Flat));
                _typeList.Add(new DrillPointTypeInfo(EnumDrillPointType.Angle,     Properties.Resources.DrillPointType_Angle));
            }
            return _typeList;
        }

        [DisplayType(EnumDisplayElementType.ConvertFunction)]
        public static DrillPointTypeInfo GetByType(EnumDrillPointType type)
        {
            // Does a linear scan of the cached list and returns null when the value matches none
            // of the three entries.
            return GetList().FirstOrDefault(t => t.DrillPointType == type);
        }
    }
}
