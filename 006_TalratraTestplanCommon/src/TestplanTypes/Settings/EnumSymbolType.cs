/*
 * Symbol shapes from Circle (0) through Octagon (6), separate from the EnumSymbolType in the
 * Symbols namespace.
 */
namespace Talratra.Testplan.Common.TestplanTypes.Settings
{
    public enum EnumSymbolType
    {
        Circle = 0,
        Triangle = 1,
        Square = 2,
        Pentagon = 3,
        Hexgon = 4,
        Heptagon = 5,
        Octagon = 6
    }
}
