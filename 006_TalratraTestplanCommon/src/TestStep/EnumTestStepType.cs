/*
 * Test step kinds numbered 0 to 7, with Undefined at -1, so the default 0 is Dimension.
 */
namespace Talratra.Testplan.Common.TestStep
{
    public enum EnumTestStepType
    {
        Undefined = -1,
        Dimension = 0,
        GeometricTolerance = 1,
        Surface = 2,
        Chamfer = 3,
        Hole = 4,
        Value = 5,
        Text = 6,
        HoleSimple = 7
    }
}
