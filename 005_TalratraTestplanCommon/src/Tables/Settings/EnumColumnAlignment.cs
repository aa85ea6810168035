namespace Talratra.Testplan.Common.Tables.Settings
{
    /// <summary>
    /// Enums the column alignment.
    /// </summary>
    public enum EnumColumnAlignment
    {
        /// <summary>
        /// Horizontal alignment of a table column.
        /// </summary>
        Center,
        Left,
        Right
    }
}
