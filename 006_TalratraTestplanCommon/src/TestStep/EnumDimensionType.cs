/*
 * Dimension kinds numbered 0 to 3, with Other set apart at 100.
 */
namespace Talratra.Testplan.Common.TestStep
{
    public enum EnumDimensionType
    {
        Length = 0,
        Radius = 1,
        Angle = 2,
        Diameter = 3,
        Other = 100
    }
}
