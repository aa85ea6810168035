/*
 * Offers the four drill types, each with a localized display name, as a list for selection, and
 * converts an enum value back to its entry. GetList builds the list the first time it is called
 * and caches it in a static field. GetByType scans that list, so repeated lookups return the same
 * objects. ToString yields the display name, so anything that shows these objects as text shows
 * the localized name.
 */
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.TestStep.Attributes;

namespace Talratra.Testplan.Common.TestStep
{
    public class DrillTypeInfo : IEnumTypeInfo
    {
        /// <summary>
        /// Filled on the first GetList call. The entries keep the order in which they are added:
        /// Drilled, Counterbore, Spotface, Countersink.
        /// </summary>
        private static List<DrillTypeInfo> _typeList;

        private DrillTypeInfo(EnumDrillType type, string displayName)
        {
            Id          = (int)type;
            DrillType   = type;
            DisplayName = displayName;
        }

        public int Id { get; private set; }

        [DisplayType(EnumDisplayElementType.TypeProperty)]
        public EnumDrillType DrillType { get; private set; }

        public string DisplayName { get; private set; }

        public override string ToString()
        {
            return DisplayName;
        }

        [DisplayType(EnumDisplayElementType.ListFunction)]
        public static List<DrillTypeInfo> GetList()
        {
            if (_typeList == null)
            {
                _typeList = new List<DrillTypeInfo>();
                _typeList.Add(new DrillTypeInfo(EnumDrillType.Drilled,        Properties.Resources.DrillType_Drilled));
                _typeList.Add(new DrillTypeInfo(EnumDrillType.Counterbore,    Properties.Resources.DrillType_Counterbore));
                _typeList.Add(new DrillTypeInfo(EnumDrillType.Spotface,       Properties.Resources.DrillType_Spotface));
                _typeList.Add(new DrillTypeInfo(EnumDrillType.Countersink,    Properties.Resources.DrillType_Countersink));
            }
            return _typeList;
        } 

        [DisplayType(EnumDisplayElementType.ConvertFunction)]
        public static DrillTypeInfo GetByType(EnumDrillType type)
        {
            // Scans the cached list and returns null for a value that is not among the four
            // entries.
            return GetList().FirstOrDefault(t => t.DrillType == type);
        }
    }
}
