/*
 * How a hole ends: at a distance (0) or through all (1).
 */
namespace Talratra.Testplan.Common.TestStep
{
    public enum EnumHoleTerminationType
    {
        Distance = 0,
        ThroughAll = 1
    }
}
