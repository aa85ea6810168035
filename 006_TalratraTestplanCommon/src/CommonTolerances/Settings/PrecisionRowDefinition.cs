/*
 * Pairs a precision with the deviation allowed for it in a precision-based tolerance set; Clone
 * returns an independent copy.
 */
namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
	public class PrecisionRowDefinition
	{
		public int Precision { get; set; }

		public double Deviation { get; set; }

		public PrecisionRowDefinition Clone()
		{
			return new PrecisionRowDefinition
			{
				Precision = Precision,
				Deviation = Deviation
			};
		}
	}
}
