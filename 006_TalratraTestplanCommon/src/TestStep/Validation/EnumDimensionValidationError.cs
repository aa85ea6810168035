/*
 * Dimension validation error codes: None is 0 and each error has a fixed number from 1001 to 1007.
 */
namespace Talratra.Testplan.Common.TestStep.Validation
{
    public enum EnumDimensionValidationError
    {
        None = 0,
        NominalValueBelowZero = 1001,
        LowerGreaterThenUpper = 1002,
        LowerGreaterThenNominal = 1003,
        InvalidISO = 1004,
        InvalidLower = 1005,
        InvalidUpper = 1006,
        InvalidLowerAndUpper = 1007,
    }
}
