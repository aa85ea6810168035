namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
    /// <summary>
    /// Defines the type of the tolerance set - precision or tableBased based.
    /// </summary>
    public enum EnumSetDefinitionType
    {
        /// <summary>
        /// How a tolerance set is defined: by table or by precision.
        /// </summary>
        TableBased,
        PrecisionBased
    }
}
