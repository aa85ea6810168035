/*
 * Fit classes from Close (0) through Normal to Loose (2).
 */
namespace Talratra.Testplan.Common.TestStep
{
    public enum EnumFitType
    {
        Close = 0,
        Normal = 1,
        Loose = 2
    }
}
