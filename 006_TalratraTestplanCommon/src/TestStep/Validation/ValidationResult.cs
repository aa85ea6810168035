/*
 * Carries a validation outcome: the parameterless constructor means valid with error 0, and the
 * other means invalid with the given number.
 */
namespace Talratra.Testplan.Common.TestStep.Validation
{
	public class ValidationResult
	{
		public ValidationResult()
		{
			this.Valid = true;
			this.ErrorNumber = 0;
		}

		public ValidationResult(int number)
		{
			this.Valid = false;
			this.ErrorNumber = number;
		}

		public bool Valid { get; private set; }
		public int ErrorNumber { get; private set; }
	}
}
