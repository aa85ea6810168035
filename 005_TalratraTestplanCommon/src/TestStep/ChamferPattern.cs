using System;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// Pattern utlity class for replacing dimension and angle values of chamfers
    /// </summary>
    public class ChamferPattern
    {
        /// <summary>
        /// Initializaes a new instance of type ChamferPattern
        /// </summary>
        /// <param name="testStep">The test step</param>
        public ChamferPattern(TestStepChamfer testStep)
        {
            this.TestStep = testStep;
        }

        /// <summary>
        /// Gets the value for the current chamfer pattern
        /// </summary>
        public TestStepChamfer TestStep { get; private set; }

        /// <summary>
        /// Gets the display type of this element
        /// </summary>
        public EnumDimensionType ValueType
        {
            // Chamfer labels are always reported as the Other display type.
            get { return EnumDimensionType.Other; }
        }

        /// <summary>
        /// Gets the value for the current chamfer pattern
        /// </summary>
        public string Value
        {
            get
            {
                // Get the pattern value, replace angle and dimension values and return the string
                string result = "";

                // A null or empty pattern yields an empty label rather than an error.
                if (!string.IsNullOrEmpty(ChamferPattern.Pattern))
                {
                    // Each placeholder is replaced at every occurrence, with the number formatted
                    // to the step's precision in the current culture. With the default pattern,
                    // distance 0.5 at precision 1 and angle 45 at precision 0 give "0.5x45°".
                    result = ChamferPattern.Pattern.Replace("<DIST>", this.TestStep.Distance.Value.Value.ToString("N" + this.TestStep.Distance.Precision.ToString()));
                    result = result.Replace("<ANGLE>", this.TestStep.Angle.Value.Value.ToString("N" + this.TestStep.Angle.Precision.ToString()));
                }

                return result;
            }
        }

        /// <summary>
        /// Gets or sets the configured chamfer pattern from the form settings
        /// </summary>
        public static string Pattern { get; set; } = "<DIST>x<ANGLE>°";
    }
}
