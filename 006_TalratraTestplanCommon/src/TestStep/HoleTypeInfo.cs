/*
 * Lists the four hole types, each with a localized display name, for selection, and converts a
 * hole type value back to its entry. GetList builds the entries the first time it is called and
 * keeps them in a static field. GetByType searches that field's list, so every caller shares the
 * same objects. The DisplayType attributes mark the value property, the list method and the
 * conversion method.
 */
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.TestStep.Attributes;

namespace Talratra.Testplan.Common.TestStep
{
    public class HoleTypeInfo : IEnumTypeInfo
    {
        /// <summary>
        /// Null until GetList first runs. It then holds Simple, Clearance, Tapped and TaperTapped,
        /// in that order.
        /// </summary>
        private static List<HoleTypeInfo> _typeList;

        private HoleTypeInfo(EnumHoleType type, string displayName)
        {
            Id          = (int)type;
            HoleType    = type;
            DisplayName = displayName;
        }

        public int Id { get; private set; }

        [DisplayType(EnumDisplayElementType.TypeProperty)]
        public EnumHoleType HoleType { get; private set; }

        public string DisplayName { get; private set; }

        public override string ToString()
        {
            return DisplayName;
        }

        [DisplayType(EnumDisplayElementType.ListFunction)]
        public static List<HoleTypeInfo> GetList()
        {
            if (_typeList == null)
            {
                _typeList = new List<HoleTypeInfo>();
                _typeList.Add(new HoleTypeInfo(EnumHoleType.SimpleHole,      Properties.Resources.HoleType_Simple));
                _typeList.Add(new HoleTypeInfo(EnumHoleType.ClearanceHole,   Properties.Resources.HoleType_Clearance));
                _typeList.Add(new HoleTypeInfo(EnumHoleType.TappedHole,      Properties.Resources.HoleType_Tapped));
                _typeList.Add(new HoleTypeInfo(EnumHoleType.TaperTappedHole, Properties.Resources.HoleType_TaperTapped));
            }
            return _typeList;
        }

        [DisplayType(EnumDisplayElementType.ConvertFunction)]
        public static HoleTypeInfo GetByType(EnumHoleType type)
        {
            // Linear search over the cached list. It returns null for a value that has no entry.
            return GetList().FirstOrDefault(t => t.HoleType == type);
        }
    }
}
