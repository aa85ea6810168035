using Talratra.Testplan.Common.JALNENOR;

namespace Talratra.Testplan.Common.Export.Settings.JALNENOR
{
    /// <summary>
    /// Translates one source value, either a list entry or a text, into a predefined value of a JALNENOR
    /// key.
    /// </summary>
    public class ValueMappingDefinition
    {
        public ValueMappingDefinition()
        {
        }

        /// <summary>
        /// JALNENOR value for mapping.
        /// </summary>
        public ValueInfo JALNENORValue { get; set; }

        /// <summary>
        /// Mapping of a typed value list value (TestStepType or Property).
        /// </summary>
        public IEnumTypeInfo SourceValueList { get; set; }

        /// <summary>
        /// Mapping of a text value.
        /// </summary>
        public string SourceValueText { get; set; }

        /// <summary>
        /// true to map text value, false to map typed value list value.
        /// </summary>
        public bool IsTextMapping { get; set; }

        /// <summary>
        /// JALNENOR predefined value for mapping.
        /// </summary>
        public JALNENORPredefinedValue TargetValue { get; set; }
    }
}
