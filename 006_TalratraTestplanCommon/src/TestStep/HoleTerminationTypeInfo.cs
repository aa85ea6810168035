/*
 * Supplies the two hole termination types with localized display names as a selectable list, and
 * converts a termination value back to its entry. GetList creates the entries once and caches them
 * in a static field, and GetByType scans that cached list. The DisplayType attributes mark the
 * value property, the list method and the conversion method.
 */
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.TestStep.Attributes;

namespace Talratra.Testplan.Common.TestStep
{
    public class HoleTerminationTypeInfo : IEnumTypeInfo
    {
        /// <summary>
        /// Stays null until the first GetList call. After that, every call returns this one list,
        /// holding Distance and then ThroughAll.
        /// </summary>
        private static List<HoleTerminationTypeInfo> _typeList;

        private HoleTerminationTypeInfo(EnumHoleTerminationType type, string displayName)
        {
            // Id is the numeric value of the termination type.
            Id              = (int)type;
            TerminationType = type;
            DisplayName     = displayName;
        }

        public int Id { get; set; }

        [DisplayType(EnumDisplayElementType.TypeProperty)]
        public EnumHoleTerminationType TerminationType { get; private set; }

        public string DisplayName { get; private set; }

        public override string ToString()
        {
            return DisplayName;
        }

        [DisplayType(EnumDisplayElementType.ListFunction)]
        public static List<HoleTerminationTypeInfo> GetList()
        {
            if (_typeList == null)
            {
                _typeList = new List<HoleTerminationTypeInfo>();
                _typeList.Add(new HoleTerminationTypeInfo(EnumHoleTerminationType.Distance, Properties.Resources.TerminationType_Distance));
                _typeList.Add(new HoleTerminationTypeInfo(EnumHoleTerminationType.ThroughAll, Properties.Resources.TerminationType_ThroughAll));
            }
            return _typeList;
        }

        [DisplayType(EnumDisplayElementType.ConvertFunction)]
        public static HoleTerminationTypeInfo GetByType(EnumHoleTerminationType type)
        {
            // Returns null if the value is neither Distance nor ThroughAll.
            return GetList().FirstOrDefault(t => t.TerminationType == type);
        }
    }
}
