using Talratra.Testplan.Common.JALNENOR;
using Talratra.Testplan.Common.Project;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.Export.Settings.JALNENOR
{
    /// <summary>
    /// Links one export value to the JALNENOR keys it feeds and to the translations of its source values
    /// into predefined JALNENOR values.
    /// </summary>
    public class MappingDefinition
    {
        /// <summary>
        /// Creates the mapping definition using an export value.
        /// </summary>
        /// <param name="value">ExportValue</param>
        public MappingDefinition(ExportValueBase value)
        {
            Value = value;
        }

        /// <summary>
        /// Export value.
        /// </summary>
        public ExportValueBase Value { get; private set; }

        /// <summary>
        /// JALNENOR values.
        /// </summary>
        public List<ValueInfo> JALNENORValues { get; private set; } = new List<ValueInfo>();

        /// <summary>
        /// Value mappings (predefined values).
        /// </summary>
        public List<ValueMappingDefinition> ValueMappings { get; private set; } = new List<ValueMappingDefinition>();

        /// <summary>
        /// JALNENOR values formated as string.
        /// </summary>
        public string JALNENORValuesString
        {
            get
            {
                string valuesText = "";
                foreach (ValueInfo jalnenorValue in JALNENORValues.OrderBy(d => d.Key))
                {
                    // Keys are joined in key order, so the text does not depend on the order they
                    // were added in.
                    valuesText += jalnenorValue.Key + ", ";
                }
                // Trim removes the trailing space and TrimEnd the final comma, so keys "B","A"
                // give "A, B"; an empty list gives "".
                return valuesText.Trim().TrimEnd(new char[] { ',' });
            }
        }
    }
}
