/*
 * Formats a chamfer's distance and angle into display text by filling in the shared Pattern.
 */
namespace Talratra.Testplan.Common.TestStep
{
    public class ChamferPattern
    {
        public ChamferPattern(TestStepChamfer testStep)
        {
            TestStep = testStep;
        }

        /// <summary>
        /// Static, so changing it alters the Value of every instance.
        /// </summary>
        public static string Pattern { get; set; } = "<DIST>x<ANGLE>°";

        public TestStepChamfer TestStep { get; private set; }

        public EnumDimensionType ValueType => EnumDimensionType.Other;

        public string Value
        {
            get
            {
                var value = "";

                // A null or empty pattern gives an empty string; otherwise each number uses N with
                // its own precision, e.g. distance 0.5 at precision 2 and angle 45 at precision 1
                // give 0.50x45.0°.
                if (!string.IsNullOrEmpty(Pattern))
                {
                    value = Pattern.Replace("<DIST>", TestStep.Distance.Value.Value.ToString("N" + TestStep.Distance.Precision))
                        .Replace("<ANGLE>", TestStep.Angle.Value.Value.ToString("N" + TestStep.Angle.Precision));
                }

                return value;
            }
        }
    }
}
