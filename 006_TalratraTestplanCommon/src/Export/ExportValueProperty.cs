using Talratra.Testplan.Common.CustomProperties;
using System;

namespace Talratra.Testplan.Common.Export
{
    /// <summary>
    /// A export value coming from a view
    /// </summary>
    public class ExportValueProperty : ExportValueBase
    {
        /// <summary>
        /// The short name of the property definition becomes the XML name when it is not blank
        /// after braces are removed.
        /// </summary>
        public ExportValueProperty(PropertyDefinition propertyDefinition, ExportTypeInfo typeInfo)
            : base(propertyDefinition.Id, propertyDefinition.DisplayName, typeInfo, propertyDefinition.CalculationShortName)
        {
            PropertyDefinition = propertyDefinition;
        }

        /// <summary>
        /// Defines the property of the class
        /// </summary>
        public PropertyDefinition PropertyDefinition { get; private set; }

        /// <summary>
        /// Value type of this object
        /// </summary>
        public override EnumExportValueType ValueType
        {
            get
            {
                return EnumExportValueType.Property;
            }
        }

        /// <summary>
        /// Verifies if the value has predefined properties, like enumerations
        /// </summary>
        public override bool HasPredefinedValues
        {
            get
            {
                // Only list properties offer predefined choices.
                return PropertyDefinition.PropertyType == EnumPropertyType.List;
            }
        }

        public override bool IsTextSource
        {
            get
            {
                return PropertyDefinition.PropertyType == EnumPropertyType.Text;
            }
        }
    }
}
