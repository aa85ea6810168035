using Talratra.Standards;

namespace Talratra.Testplan.Common.TestStep.Validation
{
    /// <summary>
    /// Validation class for dimension test step 
    /// </summary>
    public class DimensionValidator
    {

        /// <summary>
        /// NominalValue less than 0
        /// </summary>
        private const int INVALID_NOMINAL_VALUE_LESSZERO = 1001;

        /// <summary>
        /// LowerDeviaion is GreaterThan upperDeviation
        /// </summary>
        private const int INVALID_DEVIATION_LOWERGTU = 1002;

        /// <summary>
        /// NominalValue + lower deviation is LessEqualsZero
        /// </summary>
        private const int INVALID_NOMINAL_VALUE_LOWERLE = 1003;

        /// <summary>
        /// Not valid ISO deviation value
        /// </summary>
        private const int INVALID_ISO_DEVIATION_VALUE = 1004;

        /// <summary>
        /// Lower deviation not defined
        /// </summary>
        private const int INVALID_DEVIATION_LOWERNOTDEF = 1005;

        /// <summary>
        /// Upper deviation not defined
        /// </summary>
        private const int INVALID_DEVIATION_UPPERNOTDEF = 1006;

        /// <summary>
        /// No deviation defined
        /// </summary>
        private const int INVALID_DEVIATION_NOTDEF = 1007;

        /// <summary>
        /// Validates the input data of a dimension
        /// </summary>
        /// <param name="nominalValue">Nominal value of dimension</param>
        /// <param name="deviationType">Deviation type</param>
        /// <param name="lowerDeviation">Lower deviation value</param>
        /// <param name="upperDeviation">Upper deviation value</param>
        /// <param name="isoDeviation">ISO deviation</param>
        /// <returns>Validation result</returns>
        public static ValidationResult Validate(double nominalValue, EnumDeviationType deviationType, double? lowerDeviation, double? upperDeviation, string isoDeviation)
        {
            // Starts as valid. Each check below replaces the result, so at most one error number
            // is reported.
            ValidationResult result = new ValidationResult();
            
            // A negative nominal is rejected before any deviation check. A nominal of zero passes
            // here.
            if (nominalValue < 0)
            {
                result = new ValidationResult(INVALID_NOMINAL_VALUE_LESSZERO);
            }
            else
            {
                // Deviation types other than Value and ISO are not checked further.
                if (deviationType == EnumDeviationType.Value)
                {
                    // With both bounds missing the combined error is used, not the two single
                    // ones.
                    if (!lowerDeviation.HasValue && !upperDeviation.HasValue)
                    {
                        result = new ValidationResult(INVALID_DEVIATION_NOTDEF);
                    }
                    else
                    {
                        if (!lowerDeviation.HasValue)
                        {
                            result = new ValidationResult(INVALID_DEVIATION_LOWERNOTDEF);
                        }
                        else
                        {
                            if (!upperDeviation.HasValue)
                            {
                                result = new ValidationResult(INVALID_DEVIATION_UPPERNOTDEF);
                            }
                            else if (lowerDeviation > upperDeviation)
                            {
                                result = new ValidationResult(INVALID_DEVIATION_LOWERGTU);
                            }
                            else if (nominalValue + lowerDeviation.Value <= 0)
                            {
                                result = new ValidationResult(INVALID_NOMINAL_VALUE_LOWERLE);
                            }
                        }
                    }
                }
                else if (deviationType == EnumDeviationType.ISO)
                {
                    // Only an ISOFitTolerance result counts as a valid ISO code. Any other result,
                    // including null, is reported as invalid.
                    var tol = Calculator.GetTolerance(nominalValue, isoDeviation);
                    if (!(tol is ISOFitTolerance))
                    {
                        result = new ValidationResult(INVALID_ISO_DEVIATION_VALUE);
                    }
                }
            }

            return result;
        }
    }
}
