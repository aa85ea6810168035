/*
 * Drill point shapes; Undefined is 0, the enum's default value.
 */
namespace Talratra.Testplan.Common.TestStep
{
    public enum EnumDrillPointType
    {
        Undefined = 0,
        Flat = 1,
        Angle = 2
    }
}
