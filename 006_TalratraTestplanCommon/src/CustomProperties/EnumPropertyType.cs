/*
 * Value kinds for custom properties, numbered 0 to 4 in declared order.
 */
namespace Talratra.Testplan.Common.CustomProperties
{
    public enum EnumPropertyType
    {
        Text,
        Integer,
        Float,
        List,
        Check,
    }
}
