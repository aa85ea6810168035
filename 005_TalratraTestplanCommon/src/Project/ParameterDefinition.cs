namespace Talratra.Testplan.Common.Project
{
    /// <summary>
    /// Definition of a project parameter: key, display name, value type, default value, the source
    /// that fills it and its rank in the lists.
    /// </summary>
    public class ParameterDefinition
    {
        public ParameterDefinition(string key)
        {
            Key = key;
        }

        public string Key { get; private set; }
        public string DisplayName { get; set; }
        public EnumParameterType ParameterType { get; set; }
        public string DefaultValue { get; set; }
        public SourceTypeInfo SourceType { get; set; }
        public string SourceKey { get; set; }
        public int Rank { get; set; }

        public override string ToString()
        {
            return DisplayName;
        }
    }
}
