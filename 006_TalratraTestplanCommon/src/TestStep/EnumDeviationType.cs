/*
 * How a deviation is given, with None as 0 and four kinds after it.
 */
namespace Talratra.Testplan.Common.TestStep
{
    public enum EnumDeviationType
    {
        None = 0,
        Value = 1,
        ISO = 2,
        MIN = 3,
        MAX = 4
    }
}
