/*
 * Source of an exported value, with explicit numbers 0 to 2 per member.
 */
namespace Talratra.Testplan.Common.Export
{
    public enum EnumExportValueType
    {
        TestStep = 0,
        Property = 1,
        Calculation = 2
    }
}
