using Talratra.Standards;

namespace Talratra.Testplan.Common.TestStep.Validation
{
    /// <summary>
    /// Checks the nominal value and tolerance of a dimension; the first failing check gives its
    /// error number.
    /// </summary>
    public class DimensionValidator
    {
        public static ValidationResult Validate(double nominalValue, EnumDeviationType deviationType, double? lowerDeviation, double? upperDeviation, string isoDeviation)
        {
            // check the nominal value
            if (nominalValue < 0)
            {
                // Negative nominal values are rejected; zero passes this check.
                return new ValidationResult(1001);
            }

            // For explicit deviations both limits are required. Checks run in order, so missing
            // both gives 1007 rather than 1005.
            if (deviationType == EnumDeviationType.Value)
            {
                // check, if there was set a definition value
                if (!lowerDeviation.HasValue && !upperDeviation.HasValue)
                {
                    return new ValidationResult(1007);
                }
                // check, if there was set a lower value
                if (!lowerDeviation.HasValue)
                {
                    return new ValidationResult(1005);
                }
                // check, if there was set a upper value
                if (!upperDeviation.HasValue)
                {
                    return new ValidationResult(1006);
                }
                // check, if lower value is lower than upper value
                if (lowerDeviation.Value > upperDeviation.Value)
                {
                    return new ValidationResult(1002);
                }
                // check, if result is greater than zero
                if (nominalValue + lowerDeviation.Value <= 0)
                {
                    return new ValidationResult(1003);
                }
            }
            else if (deviationType == EnumDeviationType.ISO)
            {
                // check the deviation value
                var tolerance = Calculator.GetTolerance(nominalValue, isoDeviation);
                // Valid only when the calculator resolves the nominal value and ISO code to an ISO
                // fit tolerance. Other deviation types are not checked.
                if (!(tolerance is ISOFitTolerance))
                {
                    return new ValidationResult(1004);
                }
            }
            return new ValidationResult();
        }
    }
}
