/*
 * Holds the deviations a table-based tolerance set applies between MinValue and MaxValue; Clone
 * returns an independent copy.
 */
namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
	public class TableRowDefinition
	{
		public double MinValue { get; set; }

		public double MaxValue { get; set; }

		public double LowerDeviation { get; set; }

		public double UpperDeviation { get; set; }

		public TableRowDefinition Clone()
		{
			return new TableRowDefinition
			{
				MinValue = MinValue,
				MaxValue = MaxValue,
				LowerDeviation = LowerDeviation,
				UpperDeviation = UpperDeviation
			};
		}
	}
}
