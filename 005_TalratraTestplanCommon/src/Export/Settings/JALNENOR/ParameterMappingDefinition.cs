using Talratra.Testplan.Common.JALNENOR;
using Talratra.Testplan.Common.Project;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.Export.Settings.JALNENOR
{
    /// <summary>
    /// Links one project parameter to the JALNENOR keys it feeds; parameters carry no value
    /// translations.
    /// </summary>
    public class ParameterMappingDefinition
    {
        /// <summary>
        /// Creates the mapping definition using a parameter definition.
        /// </summary>
        /// <param name="parameterDefinition">Parameter definition.</param>
        public ParameterMappingDefinition(ParameterDefinition parameterDefinition)
        {
            Parameter = parameterDefinition;
        }

        /// <summary>
        /// Export parameter.
        /// </summary>
        public ParameterDefinition Parameter { get; set; }

        /// <summary>
        /// JALNENOR values.
        /// </summary>
        public List<ValueInfo> JALNENORValues { get; private set; } = new List<ValueInfo>();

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
                    // Sorted by key so the same set of keys always renders the same text.
                    valuesText += jalnenorValue.Key + ", ";
                }
                // Drops the trailing ", " left by the loop; no keys yields an empty string.
                return valuesText.Trim().TrimEnd(new char[] { ',' });
            }
        }
    }
}
