/*
 * Two ways a tolerance set can be defined: table based or precision based.
 */
namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
    public enum EnumSetDefinitionType
    {
        TableBased,
        PrecisionBased,
    }
}
