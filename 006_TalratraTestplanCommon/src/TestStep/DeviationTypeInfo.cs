/*
 * Gives each deviation type a display name and an Id, built once into a shared list that pickers
 * and EnumTypeInfoHelper read. GetListSimple and GetByType filter that same list.
 */
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.Properties;

namespace Talratra.Testplan.Common.TestStep
{
    public class DeviationTypeInfo : IEnumTypeInfo
    {
        /// <summary>
        /// Null until the first GetList call fills it; resource names are read at that moment and
        /// kept.
        /// </summary>
        private static List<DeviationTypeInfo> _typeList;

        private DeviationTypeInfo(EnumDeviationType type, string displayName)
        {
            // Id is the enum's integer value.
            Id = (int)type;
            DeviationType = type;
            DisplayName = displayName;
        }

        public int Id { get; private set; }

        public EnumDeviationType DeviationType { get; private set; }

        public string DisplayName { get; private set; }

        public override string ToString()
        {
            return DisplayName;
        }

        public static List<DeviationTypeInfo> GetList()
        {
            // Entries are added in a fixed order (None, ISO, Value, MIN, MAX), which is the order
            // callers see.
            if (_typeList == null)
            {
                _typeList = new List<DeviationTypeInfo>();
                _typeList.Add(new DeviationTypeInfo(EnumDeviationType.None, Resources.DeviationType_None));
                _typeList.Add(new DeviationTypeInfo(EnumDeviationType.ISO, Resources.DeviationType_ISO));
                _typeList.Add(new DeviationTypeInfo(EnumDeviationType.Value, Resources.DeviationType_LowerUpper));
                _typeList.Add(new DeviationTypeInfo(EnumDeviationType.MIN, Resources.DeviationType_MIN));
                _typeList.Add(new DeviationTypeInfo(EnumDeviationType.MAX, Resources.DeviationType_MAX));
            }

            return _typeList;
        }

        public static List<DeviationTypeInfo> GetListSimple()
        {
            // Builds a new list on each call, without ISO, holding the same cached instances.
            return GetList().Where(t => t.DeviationType != EnumDeviationType.ISO).ToList();
        }

        public static DeviationTypeInfo GetByType(EnumDeviationType type)
        {
            // Returns null for a type not in the list.
            return GetList().FirstOrDefault(t => t.DeviationType == type);
        }
    }
}
