/*
 * Symbol groups numbered 1 to 3, with Other set apart at 100.
 */
namespace Talratra.Testplan.Common.Symbols
{
    public enum EnumSymbolClass
    {
        GeometricToleranceStandard = 1,
        Border = 2,
        Surface = 3,
        Other = 100
    }
}
