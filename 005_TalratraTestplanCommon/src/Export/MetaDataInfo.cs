/*
 * Holds one key/value metadata entry with its position and the ParameterDefinition it belongs to;
 * all four values are fixed by the constructor and read-only outside the class.
 */
using Talratra.Testplan.Common.Project;

namespace Talratra.Testplan.Common.Export
{
    public class MetaDataInfo
    {
        public MetaDataInfo(int index, string key, string value, ParameterDefinition definition)
        {
            Index = index;
            Key = key;
            Value = value;
            Definition = definition;
        }

        public int Index { get; private set; }

        public string Key { get; private set; }

        public string Value { get; private set; }

        public ParameterDefinition Definition { get; private set; }
    }
}
