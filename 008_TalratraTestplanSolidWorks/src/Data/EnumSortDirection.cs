/*
 * Four sides with explicit values 0 to 3, Top being default.
 */
namespace Talratra.Testplan.SolidWorks.Data
{
    public enum EnumSortDirection
    {
        Top = 0,
        Right = 1,
        Bottom = 2,
        Left = 3
    }
}
