/*
 * Compares one test step against a reference step and collects each difference found as a
 * ValidationError. All the work happens in the constructor. A type mismatch is recorded and ends
 * the check. For dimension steps, ValidateDimension compares the nominal values and then passes
 * both tolerances to ValidateDeviation, which compares the deviation type and then either the
 * lower and upper bounds or the ISO code. Valid is true exactly when no error was collected.
 */
using Talratra.Testplan.Common.TestStep;
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.Properties;

namespace Talratra.Testplan.Common.Export
{
    public class ValidationResult
    {
        public ValidationResult(TestStepBase currentTestStep, TestStepBase compareTestStep)
        {
            TestStep = currentTestStep;

            // Steps of different types are not compared further, so a type mismatch yields exactly
            // one error.
            if (currentTestStep.TestStepType != compareTestStep.TestStepType)
            {
                Errors.Add(new ValidationError()
                {
                    Number = currentTestStep.Number.ToString(),
                    Message = Resources.ExportValidationMessage_DifferentTypes,
                    CurrentValue = TestStepTypeInfo.GetByType(currentTestStep.TestStepType).DisplayName,
                    CompareValue = TestStepTypeInfo.GetByType(compareTestStep.TestStepType).DisplayName
                });
                return;
            }
            // Only dimension steps have value checks; two equal steps of any other type produce no
            // errors and are Valid.
            if (currentTestStep.TestStepType == EnumTestStepType.Dimension)
            {
                ValidateDimension(currentTestStep as TestStepDimension, compareTestStep as TestStepDimension);
            }

        }

        /// <summary>
        /// Computed from Errors on every read, so it also reflects entries added later through the
        /// public list.
        /// </summary>
        public bool Valid { get { return !Errors.Any(); } }
        public TestStepBase TestStep { get; private set; }
        public List<ValidationError> Errors { get; private set; } = new List<ValidationError>();

        private void ValidateDimension(TestStepDimension currentTestStep, TestStepDimension compareTestStep)
        {
            // Nullable comparison: null against null counts as equal, but null against 0.0
            // differs, even though both then display as 0 because ?? 0.0 substitutes zero.
            if (currentTestStep.NominalValue.Value != compareTestStep.NominalValue.Value)
            {
                // Each side is formatted with its own precision; for example, 12.5 with precision
                // 3 shows as 12.500 in the current culture's number format.
                Errors.Add(new ValidationError()
                {
                    Number = currentTestStep.Number.ToString(),
                    Message = Resources.ExportValidationMessage_NominalValue,
                    CurrentValue = (currentTestStep.NominalValue.Value ?? 0.0).ToString("N" + currentTestStep.NominalValue.Precision),
                    CompareValue = (compareTestStep.NominalValue.Value ?? 0.0).ToString("N" + compareTestStep.NominalValue.Precision)
                });
            }
            // The deviation is checked even when the nominal values differ, so one step can
            // produce several errors.
            ValidateDeviation(currentTestStep.NominalValue.Deviation, compareTestStep.NominalValue.Deviation, currentTestStep.Number);
        }

        private void ValidateDeviation(Deviation currentDeviation, Deviation compareDeviation, int number)
        {
            // When the deviation types differ, bound comparisons would be meaningless, so only
            // this one type error is reported.
            if (currentDeviation.DeviationType != compareDeviation.DeviationType)
            {
                Errors.Add(new ValidationError()
                {
                    Number = number.ToString(),
                    Message = Resources.ExportValidationMessage_DeviationType,
                    CurrentValue = DeviationTypeInfo.GetByType(currentDeviation.DeviationType).DisplayName,
                    CompareValue = DeviationTypeInfo.GetByType(compareDeviation.DeviationType).DisplayName
                });
                return;
            }
            // Deviation types other than Value and ISO add no further errors.
            switch (currentDeviation.DeviationType)
            {
                case EnumDeviationType.Value:
                    // Lower and upper bounds are checked independently with exact nullable
                    // equality, so one step can collect both errors; for example, 0.1 against
                    // 0.1000001 counts as a mismatch.
                    if (!currentDeviation.LowerDeviation.Equals(compareDeviation.LowerDeviation))
                    {
                        Errors.Add(new ValidationError()
                        {
                            Number = number.ToString(),
                            Message = Resources.ExportValidationMessage_LowerDeviation,
                            CurrentValue = (currentDeviation.LowerDeviation ?? 0.0).ToString("N" + currentDeviation.Precision),
                            CompareValue = (compareDeviation.LowerDeviation ?? 0.0).ToString("N" + compareDeviation.Precision)
                        });
                    }
                    if (!currentDeviation.UpperDeviation.Equals(compareDeviation.UpperDeviation))
                    {
                        Errors.Add(new ValidationError()
                        {
                            Number = number.ToString(),
                            Message = Resources.ExportValidationMessage_UpperDeviation,
                            CurrentValue = (currentDeviation.UpperDeviation ?? 0.0).ToString("N" + currentDeviation.Precision),
                            CompareValue = (compareDeviation.UpperDeviation ?? 0.0).ToString("N" + compareDeviation.Precision)
                        });
                    }
                    break;
                case EnumDeviationType.ISO:
                    // ISO codes are compared with string equality, which is case-sensitive, so
                    // "H7" and "h7" count as different.
                    if (currentDeviation.ISODeviation != compareDeviation.ISODeviation)
                    {
                        Errors.Add(new ValidationError()
                        {
                            Number = number.ToString(),
                            Message = Resources.ExportValidationMessage_ISODeviation,
                            CurrentValue = currentDeviation.ISODeviation,
                            CompareValue = compareDeviation.ISODeviation
                        });
                    }
                    break;
            }
        }
    }

}
