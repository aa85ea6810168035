/*
 * Describes a tolerance as a minimum and a maximum value with a unit.
 */
namespace Talratra.Testplan.Common.Export
{
    public class CustomToleranceInfo
    {
        public double MinValue { get; set; }

        public double MaxValue { get; set; }

        public Talratra.Units.Unit Unit { get; set; }
    }
}
