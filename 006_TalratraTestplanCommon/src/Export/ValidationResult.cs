/*
 * Compares a test step with a second step and collects the differences as errors that the export
 * can show. Steps of different types give a single type error and nothing else is compared. Steps
 * that share a type are compared further only when they are dimensions, by nominal value and then
 * by deviation, so steps of any other type always come out valid. Every error carries the number
 * of the current step.
 */
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.TestStep;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.Export
{
    /// <summary>
    /// Defines test step validation
    /// </summary>
    public class ValidationResult
    {
        /// <summary>
        /// Create a new instance of <see cref="ValidationResult"/>.
        /// </summary>
        /// <param name="currentTestStep">First test step for validation</param>
        /// <param name="compareTestStep">Second test step for validation</param>
        public ValidationResult(TestStepBase currentTestStep, TestStepBase compareTestStep)
        {
            TestStep = currentTestStep;
            if (currentTestStep.TestStepType != compareTestStep.TestStepType)
            {
                Errors.Add(new ValidationError() { Number = currentTestStep.Number.ToString(), Message = Resources.ExportValidationMessage_DifferentTypes, CurrentValue = TestStepTypeInfo.GetByType(currentTestStep.TestStepType).DisplayName, CompareValue = TestStepTypeInfo.GetByType(compareTestStep.TestStepType).DisplayName });
            }
            else
            {
                if (currentTestStep.TestStepType == EnumTestStepType.Dimension)
                {
                    // The type check above guarantees that both casts succeed.
                    ValidateDimension(currentTestStep as TestStepDimension, compareTestStep as TestStepDimension);
                }
            }
        }

        /// <summary>
        /// Verifies if this validation result is valid
        /// </summary>
        public bool Valid { get { return !Errors.Any(); } }

        /// <summary>
        /// List of validation errors
        /// </summary>
        public List<ValidationError> Errors { get; private set; } = new List<ValidationError>();

        /// <summary>
        /// A test step object for validation
        /// </summary>
        public TestStepBase TestStep { get; private set; }

        private void ValidateDimension(TestStepDimension currentTestStep, TestStepDimension compareTestStep)
        {
            // Nullable comparison: two nulls count as equal, while null against a value counts as
            // different and is shown as 0. With "N" plus a precision of 2, 1234.5 is formatted as
            // "1,234.50" under the current culture.
            if (currentTestStep.NominalValue.Value != compareTestStep.NominalValue.Value)
                Errors.Add(new ValidationError() { Number = currentTestStep.Number.ToString(), Message = Resources.ExportValidationMessage_NominalValue, CurrentValue = currentTestStep.NominalValue.Value.GetValueOrDefault().ToString("N" + currentTestStep.NominalValue.Precision), CompareValue = compareTestStep.NominalValue.Value.GetValueOrDefault().ToString("N" + compareTestStep.NominalValue.Precision) });

            // The deviation is still checked after a nominal mismatch, so one step can give
            // several errors.
            ValidateDeviation(currentTestStep.NominalValue.Deviation, compareTestStep.NominalValue.Deviation, currentTestStep.Number);
        }

        private void ValidateDeviation(Deviation currentDeviation, Deviation compareDeviation, int number)
        {
            // A type mismatch is reported alone, because the fields that are compared depend on
            // the type.
            if (currentDeviation.DeviationType != compareDeviation.DeviationType)
            {
                Errors.Add(new ValidationError() { Number = number.ToString(), Message = Resources.ExportValidationMessage_DeviationType, CurrentValue = DeviationTypeInfo.GetByType(currentDeviation.DeviationType).DisplayName, CompareValue = DeviationTypeInfo.GetByType(compareDeviation.DeviationType).DisplayName });
            }
            else
            {
                switch (currentDeviation.DeviationType)
                {
                    case EnumDeviationType.Value:
                        {
                            // Equals on the nullable values treats two nulls as equal. Each side
                            // is formatted with its own precision.
                            if (!currentDeviation.LowerDeviation.Equals(compareDeviation.LowerDeviation))
                                Errors.Add(new ValidationError { Number = number.ToString(), Message = Resources.ExportValidationMessage_LowerDeviation, CurrentValue = currentDeviation.LowerDeviation.GetValueOrDefault().ToString("N" + currentDeviation.Precision.ToString()), CompareValue = compareDeviation.LowerDeviation.GetValueOrDefault().ToString("N" + compareDeviation.Precision.ToString()) });

                            if (!currentDeviation.UpperDeviation.Equals(compareDeviation.UpperDeviation))
                                Errors.Add(new ValidationError { Number = number.ToString(), Message = Resources.ExportValidationMessage_UpperDeviation, CurrentValue = currentDeviation.UpperDeviation.GetValueOrDefault().ToString("N" + currentDeviation.Precision.ToString()), CompareValue = compareDeviation.UpperDeviation.GetValueOrDefault().ToString("N" + compareDeviation.Precision.ToString()) });
                        }
                        break;
                    // The ISO texts are compared with case-sensitive ordinal string equality.
                    // Deviation types other than Value and ISO are not compared.
                    case EnumDeviationType.ISO:
                        {
                            if (currentDeviation.ISODeviation != compareDeviation.ISODeviation)
                                Errors.Add(new ValidationError { Number = number.ToString(), Message = Resources.ExportValidationMessage_ISODeviation, CurrentValue = currentDeviation.ISODeviation, CompareValue = compareDeviation.ISODeviation });
                        }
                        break;
                }
            }
        }
    }
}
