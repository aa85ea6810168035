using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Properties;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.TestplanTypes
{
    /// <summary>
    /// Class for PropertyDefault
    /// </summary>
    public class PropertyDefaultValue
    {
        /// <summary>
        /// Property Definition
        /// </summary>
        public PropertyDefinition PropertyDefinition { get; set; }
        /// <summary>
        /// Property String Value
        /// </summary>
        public string StringValue { get; set; }
        /// <summary>
        /// Property Integer Value
        /// </summary>
        public int IntegerValue { get; set; }
        /// <summary>
        /// Property Float Value
        /// </summary>
        public double FloatValue { get; set; }
        /// <summary>
        /// Property List Value
        /// </summary>
        public int? ListValue { get; set; }
        /// <summary>
        /// Property Check Value
        /// </summary>
        public bool CheckValue { get; set; }
        /// <summary>
        /// returns string representation of the object
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // A property type the switch does not handle returns an empty string. Text can return
            // null, and List returns null when ListValue is null or matches no list entry.
            string value = "";
            switch (PropertyDefinition.PropertyType)
            {
                case EnumPropertyType.Text:
                    value = this.StringValue;
                    break;
                case EnumPropertyType.Integer:
                    value = this.IntegerValue.ToString();
                    break;
                case EnumPropertyType.Float:
                    // The value is formatted with three decimals in the current culture, so 1234.5
                    // gives "1,234.500" under en-US.
                    value = this.FloatValue.ToString("N3");
                    break;
                case EnumPropertyType.List:
                    // PropertyDefinition must be set before ToString is called, and for List it
                    // must also have ListValues.
                    value = this.PropertyDefinition.ListValues.FirstOrDefault(v => v.Id == ListValue)?.DisplayName;
                    break;
                case EnumPropertyType.Check:
                    value = this.CheckValue ? Resources.Value_True : Resources.Value_False;
                    break;
            }
            return value;
        }
        /// <summary>
        /// clones object "by value"
        /// </summary>
        /// <returns></returns>
        public PropertyDefaultValue Clone()
        {
            // PropertyDefinition is shared with the original, not copied; all other members are
            // value types or strings.
            return new PropertyDefaultValue()
            {
                PropertyDefinition = this.PropertyDefinition,
                StringValue = this.StringValue,
                IntegerValue = this.IntegerValue,
                FloatValue = this.FloatValue,
                ListValue = this.ListValue,
                CheckValue = this.CheckValue,
            };
        }
    }
}
