/*
 * Surface direction kinds numbered 0 to 7; Undefined is 0, so an unassigned field reads as
 * Undefined.
 */
namespace Talratra.Testplan.Common.TestStep
{
    public enum EnumSurfaceDirection
    {
        Undefined = 0,
        Parallel = 1,
        Rectangular = 2,
        Crossed = 3,
        MultipleDirection = 4,
        Centric = 5,
        Radial = 6,
        Undirected = 7
    }
}
