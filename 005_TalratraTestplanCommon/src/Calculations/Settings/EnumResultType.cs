/*
 * Lists the kinds of value a calculation result can have: text, integer or float.
 */
namespace Talratra.Testplan.Common.Calculations.Settings
{
    public enum EnumResultType
    {
        Text,
        Integer,
        Float
    }
}
