using System;
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.SolidWorks.FileProperties.Settings;
using Talratra.Testplan.SolidWorks.Properties;

namespace Talratra.Testplan
{
    /// <summary>
    /// A property set of a document: summary information (SI) or the user defined properties (UD).
    /// The constructor is private, so the only instances are the ones of GetList.
    /// </summary>
    public class PropertySetDefinition
    {
        private static List<PropertySetDefinition> _list;

        private PropertySetDefinition(string displayName, string shortCut)
        {
            DisplayName = displayName;
            ShortCut = shortCut;
        }

        public string DisplayName { get; }

        public string ShortCut { get; }

        public override string ToString()
        {
            return DisplayName;
        }

        /// <summary>
        /// Returns null when no set has this shortcut.
        /// </summary>
        public static PropertySetDefinition GetByShortcut(string shortCut)
        {
            return GetList().FirstOrDefault(d => string.Equals(d.ShortCut, shortCut, StringComparison.OrdinalIgnoreCase));
        }

        public static List<PropertySetDefinition> GetList()
        {
            if (_list == null)
            {
                _list = new List<PropertySetDefinition>
                {
                    new PropertySetDefinition(Resources.PropertySet_SummaryInformation, "SI"),
                    new PropertySetDefinition(Resources.PropertySet_UserDefined, "UD")
                };
            }

            return _list;
        }
    }

    /// <summary>
    /// Where a property is read: the drawing itself or the part or assembly it shows. The only
    /// instances are the ones of GetList, so sources can be compared by reference.
    /// </summary>
    public class PropertySource
    {
        private static List<PropertySource> _list;

        private PropertySource(string displayName, EnumPropertySourceType sourceType, string shortCut)
        {
            DisplayName = displayName;
            SourceType = sourceType;
            ShortCut = shortCut;
        }

        public string DisplayName { get; }

        public EnumPropertySourceType SourceType { get; }

        public string ShortCut { get; }

        public override string ToString()
        {
            return DisplayName;
        }

        public static PropertySource GetByType(EnumPropertySourceType sourceType)
        {
            return GetList().FirstOrDefault(s => s.SourceType == sourceType);
        }

        public static List<PropertySource> GetList()
        {
            if (_list == null)
            {
                _list = new List<PropertySource>
                {
                    new PropertySource(Resources.PropertySource_Drawing, EnumPropertySourceType.Drawing, "D"),
                    new PropertySource(Resources.PropertySource_Part, EnumPropertySourceType.PartAssembly, "P")
                };
            }

            return _list;
        }
    }

    /// <summary>
    /// A property that a document offers, with the set and the source it is read from.
    /// </summary>
    public class PropertySourceInfo
    {
        /// <summary>
        /// The key joins the shortcuts and the upper-cased name, e.g. "D_UD_MATERIAL".
        /// </summary>
        public PropertySourceInfo(string name, PropertySetDefinition propertySet, PropertySource source)
        {
            Name = name;
            PropertySet = propertySet;
            Source = source;
            Key = Source.ShortCut + "_" + PropertySet.ShortCut + "_" + Name.ToUpperInvariant();
        }

        public string Name { get; }

        public PropertySource Source { get; }

        public PropertySetDefinition PropertySet { get; }

        public string Key { get; }

        /// <summary>
        /// Used entries are not offered for selection.
        /// </summary>
        public bool Used { get; set; }

        public override string ToString()
        {
            return Source.DisplayName + " - " + PropertySet.DisplayName + " - " + Name;
        }
    }
}
