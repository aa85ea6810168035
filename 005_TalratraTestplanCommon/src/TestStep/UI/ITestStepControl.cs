/*
 * Contract for a test step editor control. It displays a step, saves edits back into a step,
 * resets to an initial step, and reports its change and validation state.
 */
using Talratra.Testplan.Common.TestStep.Validation;

namespace Talratra.Testplan.Common.TestStep.UI
{
	/// <summary>
	/// Summary description for ITestStepControl.
	/// </summary>
	public interface ITestStepControl
	{
		ValidationResult ValidationResult { get; }

		int AutoScrollHeight { get; }

		bool DataChanged { get; }
		void DisplayData(TestStepBase testStep);
		void ResetData(TestStepBase initialTestStep);
		void SaveData(TestStepBase testStep);
	}
}
