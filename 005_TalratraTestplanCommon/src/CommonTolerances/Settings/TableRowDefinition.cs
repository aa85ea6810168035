/*
 * Holds one table-based tolerance row, a value range from MinValue to MaxValue with the lower and
 * upper deviations that apply in it, and offers a Clone that copies all four values. Rows loaded
 * by SettingsHandler have LowerDeviation equal to minus UpperDeviation.
 */
using Talratra.Testplan.Common.Extensions;


namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
    public class TableRowDefinition
    {
        public double MinValue { get; set; }
        public double MaxValue { get; set; }
        public double LowerDeviation { get; set; }
        public double UpperDeviation { get; set; }

        #region size methods

        public TableRowDefinition Clone()
        {
            return new TableRowDefinition() {MinValue = this.MinValue, MaxValue = this.MaxValue, LowerDeviation = this.LowerDeviation, UpperDeviation = this.UpperDeviation};
        }
        #endregion
    }
}
