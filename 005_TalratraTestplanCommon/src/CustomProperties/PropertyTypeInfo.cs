/*
 * Pairs each property type with a localized display name and looks entries up by type. The static
 * List builds its five entries on first access and keeps them, so the resource strings are read
 * once. GetByType scans that list and returns null for a type with no entry.
 */
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.CustomProperties
{
    public class PropertyTypeInfo
    {
        /// <summary>
        /// Private, so instances come only from the List getter.
        /// </summary>
        private PropertyTypeInfo(EnumPropertyType propertyType, string displayName)
        {
            PropertyType = propertyType;
            DisplayName = displayName;
        }

        public EnumPropertyType PropertyType { get; private set; }
        public string DisplayName { get; private set; }

        public override string ToString()
        {
            return DisplayName;
        }

        private static List<PropertyTypeInfo> _typeList;
        public static List<PropertyTypeInfo> List
        {
            get
            {
                // Later calls return the same list instance, so entries added or removed by
                // callers change what GetByType finds.
                if (_typeList == null)
                {
                    _typeList = new List<PropertyTypeInfo>();
                    _typeList.Add(new PropertyTypeInfo(EnumPropertyType.Check, Properties.Resources.PropertyType_Boolean));
                    _typeList.Add(new PropertyTypeInfo(EnumPropertyType.Float, Properties.Resources.PropertyType_Float));
                    _typeList.Add(new PropertyTypeInfo(EnumPropertyType.Integer, Properties.Resources.PropertyType_Integer));
                    _typeList.Add(new PropertyTypeInfo(EnumPropertyType.List, Properties.Resources.PropertyType_List));
                    _typeList.Add(new PropertyTypeInfo(EnumPropertyType.Text, Properties.Resources.PropertyType_Text));
                }
                return _typeList;
            }
        }

        /// <summary>
        /// Gets the type info instance.
        /// </summary>
        /// <param name="propertyType">Type of the Property.</param>
        /// <returns>PropertyTypeInfo.</returns>
        public static PropertyTypeInfo GetByType(EnumPropertyType propertyType)
        {
            // For example EnumPropertyType.Float returns the Float entry; a type outside the five
            // gives null.
            return List.FirstOrDefault(p => p.PropertyType == propertyType);
        }
    }
}
