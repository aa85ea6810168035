/*
 * Contract for a control bound to a test step, with display, reset and save calls that take a
 * TestStepBase, plus a validation result, a scroll height and a changed flag.
 */
using Talratra.Testplan.Common.TestStep.Validation;

namespace Talratra.Testplan.Common.TestStep.UI
{
    public interface ITestStepControl
    {
        void DisplayData(TestStepBase testStep);
        void ResetData(TestStepBase initialTestStep);
        void SaveData(TestStepBase testStep);

        ValidationResult ValidationResult { get; }
        int AutoScrollHeight { get; }
        bool DataChanged { get; }
    }
}
