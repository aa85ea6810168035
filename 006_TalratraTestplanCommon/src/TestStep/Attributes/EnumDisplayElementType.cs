/*
 * Display element kinds numbered 0 to 2: list function, convert function and type property.
 */
namespace Talratra.Testplan.Common.TestStep.Attributes
{
    public enum EnumDisplayElementType
    {
        ListFunction = 0,
        ConvertFunction = 1,
        TypeProperty = 2,
    }
}
