namespace Talratra.Testplan.Common.CustomProperties
{
    /// <summary>
    /// Type defining the type of the custom property
    /// </summary>
    public enum EnumPropertyType
    {
        /// <summary>
        /// Listed types a custom property can have.
        /// </summary>
        Text,
        Integer,
        Float,
        List,
        Check
    }
}
