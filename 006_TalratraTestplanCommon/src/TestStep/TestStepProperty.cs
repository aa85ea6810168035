using Talratra.Testplan.Common.CustomProperties;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// TestStep property class.
    /// </summary>
    public class TestStepProperty
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="definition">Property definition.</param>
        public TestStepProperty(PropertyDefinition definition)
        {
            // The definition is fixed for the life of the property; Update and IsEqual rely on it.
            this.Definition = definition;
        }

        /// <summary>
        /// Gets or sets the group id.
        /// </summary>
        public Guid GroupId { get; set; } = Guid.Empty;

        /// <summary>
        /// Gets the property definition.
        /// </summary>
        public PropertyDefinition Definition { get; private set; }

        /// <summary>
        /// Gets or sets the double value.
        /// </summary>
        public double? ValueDouble { get; set; }

        /// <summary>
        /// Gets or sets the integer value.
        /// </summary>
        public int? ValueInteger { get; set; }

        /// <summary>
        /// Gets or sets the text value.
        /// </summary>
        public string ValueText { get; set; }

        /// <summary>
        /// Gets or sets the boolean value.
        /// </summary>
        public bool? ValueBoolean { get; set; }

        /// <summary>
        /// Gets or sets the list value.
        /// </summary>
        public ListValueDefinition ValueList { get; set; }

        /// <summary>
        /// Takes over the value of a default value with the same definition.
        /// </summary>
        /// <param name="defaultValue">PropertyDefaultValue object.</param>
        public void Update(Common.TestplanTypes.PropertyDefaultValue defaultValue)
        {
            // check the definition id
            if (this.Definition.Id != defaultValue.PropertyDefinition.Id)
            {
                return;
            }

            // Only the value field matching the definition's type is written; the other value
            // fields keep what they had. Unlisted property types change nothing.
            switch (this.Definition.PropertyType)
            {
                case EnumPropertyType.Text:
                    this.ValueText = defaultValue.StringValue;
                    break;
                case EnumPropertyType.Check:
                    this.ValueBoolean = defaultValue.CheckValue;
                    break;
                case EnumPropertyType.Float:
                    this.ValueDouble = defaultValue.FloatValue;
                    break;
                case EnumPropertyType.Integer:
                    this.ValueInteger = defaultValue.IntegerValue;
                    break;
                case EnumPropertyType.List:
                    // Looks up the list entry by id. An id with no matching entry leaves the value
                    // null, so it falls through to the undefined entry below.
                    if (defaultValue.ListValue.HasValue)
                    {
                        this.ValueList = this.Definition.ListValues.FirstOrDefault<ListValueDefinition>(v => v.Id == defaultValue.ListValue);
                    }
                    // When no id is set and no value was stored before, the entry flagged as
                    // undefined is used. With no such entry the value stays null.
                    if (this.ValueList == null)
                    {
                        this.ValueList = this.Definition.ListValues.FirstOrDefault<ListValueDefinition>(v => v.IsUndefinedValue);
                    }
                    break;
            }
        }

        /// <summary>
        /// Creates a copy of this object with all properties.
        /// </summary>
        public TestStepProperty Copy()
        {
            // The definition and list entry are shared references, not duplicates, so copies
            // compare equal in IsEqual.
            return new TestStepProperty(this.Definition)
            {
                ValueDouble = this.ValueDouble,
                ValueInteger = this.ValueInteger,
                ValueText = this.ValueText,
                ValueBoolean = this.ValueBoolean,
                ValueList = this.ValueList,
                GroupId = this.GroupId
            };
        }

        /// <summary>
        /// Checks, if the property is equal to another.
        /// </summary>
        /// <param name="other">Property to compare with.</param>
        public bool IsEqual(TestStepProperty other)
        {
            // ValueList and Definition are compared with ==, so two properties match only when
            // they hold the same objects. Nullable doubles use Equals, so two null values count as
            // equal.
            return this.ValueBoolean == other.ValueBoolean &&
                this.ValueDouble.Equals(other.ValueDouble) &&
                this.ValueInteger == other.ValueInteger &&
                this.ValueText == other.ValueText &&
                this.ValueList == other.ValueList &&
                this.GroupId == other.GroupId &&
                this.Definition == other.Definition;
        }
    }
}
