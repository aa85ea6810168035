/*
 * Five element kinds, with Free as the default zero value.
 */
namespace Talratra.Testplan.SolidWorks.Data
{
    public enum EnumElementType
    {
        Free,
        Dimension,
        SurfaceSymbol,
        GeometricTolerance,
        Chamfer
    }
}
