/*
 * Holds a minimum and maximum value together with the unit they are expressed in.
 */
using Talratra.Units;

namespace Talratra.Testplan.Common.Export
{
    public class CustomToleranceInfo
    {
        public double MinValue { get; set; }
        public double MaxValue { get; set; }
        public Unit Unit { get; set; }
    }
}
