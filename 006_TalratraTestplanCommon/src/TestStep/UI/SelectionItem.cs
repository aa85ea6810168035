/*
 * Pairs a test step with its number and a caption of the form number - type display name - step
 * text, where the type name is looked up from the step's type.
 */
namespace Talratra.Testplan.Common.TestStep.UI;

public class SelectionItem
{
    public SelectionItem(TestStepBase testStep)
    {
        TestStep = testStep;

        Number = testStep.Number;

        var typeInfo = TestStepTypeInfo.GetByType(TestStep.TestStepType);

        DisplayText = TestStep.Number + " - " + typeInfo.DisplayName + " - " + TestStep.Text;
    }
        
    public TestStepBase TestStep { get; private set; }

    public string DisplayText { get; private set; }

    public int Number { get; private set; }
}
