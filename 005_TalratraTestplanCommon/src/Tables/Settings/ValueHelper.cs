using Talratra.Testplan.Common.Export;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Talratra.Testplan.Common.Tables.Settings
{
    /// <summary>
    /// DE: Helfer für das Konvertieren von Zahlenwerten in Text für den Export.
    /// EN: Helper for converting numerical values to text for the export.
    /// </summary>
    public class ValueHelper
    {
        /// <summary>
        /// DE: Konvertiert einen idString in einen DisplayString.
        /// EN: Converts an idString to a DisplayString.
        /// </summary>
        /// <param name="idString"></param>
        /// <returns></returns>
        public static string ConvertToDisplayString(string idString)
        {
            StringBuilder sBuilder = new StringBuilder();
            // Each identifier is trimmed, so "a; b" and "a;b" match the same values. A null
            // idString throws; an empty one yields a single empty id, which matches nothing unless
            // a value's Id prints as empty.
            var ids = idString.Split(';').Select(id => id.Trim()).ToList();
            foreach (var id in ids)
            {
                // Ids are matched case-insensitively against the text of v.Id. The common list is
                // searched first, so an id found there is never looked up in the type list.
                var value = ExportTypeInfo.CommonValueList.FirstOrDefault(v => string.Equals(v.Id.ToString(), id, System.StringComparison.OrdinalIgnoreCase));
                if (value != null)
                {
                    // The separator goes in only once text exists, so unknown ids leave no stray
                    // "; ".
                    if (sBuilder.Length > 0)
                        sBuilder.Append("; ");
                    sBuilder.Append(value.DisplayName);
                }
                else
                {
                    value = ExportTypeInfo.TypeValueList.FirstOrDefault(v => string.Equals(v.Id.ToString(), id, System.StringComparison.OrdinalIgnoreCase));
                    if (value != null)
                    {
                        if (sBuilder.Length > 0)
                            sBuilder.Append("; ");
                        // Type values are shown qualified by their type, e.g. TypeName.ValueName,
                        // because common values carry no type prefix.
                        sBuilder.Append(value.TypeInfo.DisplayName + "." + value.DisplayName);
                    }
                }
            }

            // Unmatched ids are dropped silently; an input of only unknown ids gives an empty
            // string.
            return sBuilder.ToString();
        }

        /// <summary>
        /// DE: Konvertiert einen valueLine in eine ValueList.
        /// EN: Converts a valueLine to a ValueList.
        /// </summary>
        /// <param name="valueLine"></param>
        /// <returns></returns>
        public static List<ExportValueBase> ConvertToValueList(string valueLine)
        {
            List<ExportValueBase> _valueList = new List<ExportValueBase>();
            List<string> valueStrings = new List<string>();
            // Split and trim as in ConvertToDisplayString, so both methods accept the same input
            // form.
            valueStrings.AddRange(valueLine.Split(';').Select(v => v.Trim()));
            // Duplicated ids add the same value twice, in input order; unknown ids are skipped.
            foreach (string stringValue in valueStrings)
            {
                var value = ExportTypeInfo.CommonValueList.FirstOrDefault(v => string.Equals(v.Id.ToString(), stringValue, System.StringComparison.OrdinalIgnoreCase));
                if (value != null)
                {
                    _valueList.Add(value);
                }
                else
                {
                    value = ExportTypeInfo.TypeValueList.FirstOrDefault(v => string.Equals(v.Id.ToString(), stringValue, System.StringComparison.OrdinalIgnoreCase));
                    if (value != null)
                    {
                        _valueList.Add(value);
                    }
                }
            }

            return _valueList;
        }
    }
}
