/*
 * Dimension categories, with Undefined declared last, value 3.
 */
namespace Talratra.Testplan.Common.CommonTolerances
{
    public enum EnumDimensionClass
    {
        Length,
        BrokenEdges,
        Angle,
        Undefined
    }
}
