namespace Talratra.Testplan.Common.TestplanTypes.Settings
{
    /// <summary>
    /// The symbolname correspond to the testplan specification
    /// </summary>
    public enum EnumSymbolType
    {
        /// <summary>
        /// The explicit values fix each symbol's number, which the other members' order does not
        /// affect.
        /// </summary>
        Circle = 0,
        Triangle = 1,
        Square = 2,
        Pentagon = 3,
        Hexgon = 4,
        Heptagon = 5,
        Octagon = 6
    }
}
