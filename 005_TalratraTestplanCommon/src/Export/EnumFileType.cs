namespace Talratra.Testplan.Common.Export
{
    /// <summary>
    /// Contains allowed file types available for export.
    /// </summary>
    public enum EnumFileType
    {
        /// <summary>
        /// The output formats an export can produce.
        /// </summary>
        Csv,
        Excel,
        Jalnenor,
        Xml
    }
}
