using Talratra.Testplan.Common.Project;

namespace Talratra.Testplan.Common.Export
{
    /// <summary>
    /// Bundles project information with a key and and index
    /// </summary>
    public class MetaDataInfo
    {
        /// <summary>
        /// Create a new MetaDataInfo object
        /// </summary>
        /// <param name="index">Index of the project information</param>
        /// <param name="key">Key of the project information</param>
        /// <param name="value">Value of the project information</param>
        /// <param name="definition">Definition of the project information</param>
        public MetaDataInfo(int index, string key, string value, ParameterDefinition definition)
        {
            // Index, key and value are stored as given, with no check against the definition.
            Index = index;
            Key = key;
            Value = value;
            Definition = definition;
        }

        /// <summary>
        /// Index of this project information
        /// </summary>
        public int Index { get; private set; }

        /// <summary>
        /// Key of this project information
        /// </summary>
        public string Key { get; private set; }

        /// <summary>
        /// Value of this project information
        /// </summary>
        public string Value { get; private set; }

        /// <summary>
        /// Definition of this project information
        /// </summary>
        public ParameterDefinition Definition { get; private set; }
    }
}
