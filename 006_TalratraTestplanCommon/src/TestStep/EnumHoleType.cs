/*
 * Hole kinds numbered 0 to 3; SimpleHole is the default value.
 */
namespace Talratra.Testplan.Common.TestStep
{
    public enum EnumHoleType
    {
        SimpleHole = 0,
        ClearanceHole = 1,
        TappedHole = 2,
        TaperTappedHole = 3,
    }
}
