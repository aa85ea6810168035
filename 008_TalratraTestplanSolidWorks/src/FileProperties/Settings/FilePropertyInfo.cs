namespace Talratra.Testplan.SolidWorks.FileProperties.Settings
{
    /// <summary>
    /// A file property that project parameters can be filled from: its name, set and source, the
    /// key parameters refer to it by, and its row index.
    /// </summary>
    public class FilePropertyInfo
    {
        public string Name { get; set; }
        public PropertySetDefinition PropertySet { get; set; }
        public PropertySource Source { get; set; }
        public string Key { get; set; }
        public int Index { get; set; }
    }
}
