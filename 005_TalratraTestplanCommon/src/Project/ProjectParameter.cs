/*
 * Holds the value of one project parameter and converts it to and from the text stored in the
 * project XML, choosing the conversion by the definition's ParameterType. The constructor starts
 * from the definition's DefaultValue. Both directions fall back to a default value instead of
 * failing.
 */
using System;
using System.Globalization;

namespace Talratra.Testplan.Common.Project
{
    /// <summary>
    /// Value of one project parameter. Values are stored as invariant text: dates as ticks,
    /// doubles in en-US format.
    /// </summary>
    public class ProjectParameter
    {
        public ProjectParameter(ParameterDefinition definition)
        {
            Definition = definition;
            // The default text goes through the same parsing as stored text, so an unparsable
            // default gives false, 0 or the current time.
            Value = DeserializeFromString(definition.DefaultValue, definition);
        }

        public ParameterDefinition Definition { get; private set; }

        public object Value { get; set; }

        /// <summary>
        /// A value of the wrong type is written as the type's default (dates: now).
        /// </summary>
        public string SerializeValue()
        {
            string result = "";
            switch (Definition.ParameterType)
            {
                case EnumParameterType.Bool:
                    // bool.ToString gives "True" or "False", which bool.TryParse reads back.
                    result = (Value is bool b ? b : false).ToString();
                    break;
                case EnumParameterType.Date:
                    // Ticks keep the full precision and avoid culture-specific date formats.
                    result = (Value is DateTime d ? d : DateTime.Now).Ticks.ToString();
                    break;
                case EnumParameterType.Double:
                    // en-US uses '.' as the decimal separator, so 1.5 is written as "1.5" on any
                    // system locale.
                    result = (Value is double v ? v : 0.0).ToString(CultureInfo.GetCultureInfo("en-US"));
                    break;
                case EnumParameterType.Text:
                    result = Value as string ?? "";
                    break;
                case EnumParameterType.Integer:
                    result = (Value is int i ? i : 0).ToString();
                    break;
            }
            return result;
        }

        public ProjectParameter Copy()
        {
            // Value is shared, but the boxed bools, numbers, dates and strings used here are
            // immutable, so neither parameter can alter the other's value.
            return new ProjectParameter(Definition) { Value = Value };
        }

        /// <summary>
        /// Text that does not parse gives the type's default (false, 0, now).
        /// </summary>
        public static object DeserializeFromString(string value, ParameterDefinition definition)
        {
            switch (definition.ParameterType)
            {
                case EnumParameterType.Bool:
                    // TryParse leaves b false on failure, for example for "yes".
                    bool.TryParse(value, out bool b);
                    return b;
                case EnumParameterType.Date:
                    // Ticks outside DateTime's range would make the constructor throw, so they
                    // fall back to now like unparsable text.
                    if (long.TryParse(value, out long ticks) && ticks >= DateTime.MinValue.Ticks && ticks <= DateTime.MaxValue.Ticks)
                    {
                        return new DateTime(ticks);
                    }
                    return DateTime.Now;
                case EnumParameterType.Double:
                    double.TryParse(value, NumberStyles.Float, CultureInfo.GetCultureInfo("en-US"), out double d);
                    return d;
                case EnumParameterType.Integer:
                    int.TryParse(value, out int i);
                    return i;
                default:
                    // Text is returned as stored, including null.
                    return value;
            }
        }
    }
}
