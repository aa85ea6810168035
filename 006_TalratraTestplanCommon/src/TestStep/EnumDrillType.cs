/*
 * Hole drilling styles numbered 0 to 3; Drilled is the default 0.
 */
namespace Talratra.Testplan.Common.TestStep
{
    public enum EnumDrillType
    {
        Drilled = 0,
        Counterbore = 1,
        Spotface = 2,
        Countersink = 3
    }
}
