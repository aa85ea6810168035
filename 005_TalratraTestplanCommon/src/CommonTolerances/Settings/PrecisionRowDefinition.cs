/*
 * Holds one precision-based tolerance row, which pairs a precision value with its deviation, and
 * offers a Clone that copies both values into a new row.
 */
namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
    public class PrecisionRowDefinition
    {
        public int Precision { get; set; }
        public double Deviation { get; set; }

        #region size methods

        public PrecisionRowDefinition Clone()
        {
            return new PrecisionRowDefinition() {Precision = this.Precision, Deviation = this.Deviation};
        }
        #endregion
    }
}
