/*
 * Result kinds for a calculation; Save stores them as integers 0 to 2.
 */
namespace Talratra.Testplan.Common.Calculations.Settings
{
    public enum EnumResultType
    {
        Text,
        Integer,
        Float,
    }
}
