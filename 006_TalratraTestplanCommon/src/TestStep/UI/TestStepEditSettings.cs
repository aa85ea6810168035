/*
 * Holds boolean options for test step editing; every one defaults to false except
 * NumberFieldActive and ShowRelationsButton, which start true.
 */
namespace Talratra.Testplan.Common.TestStep.UI;

public class TestStepEditSettings
{
    public bool ShowRefreshButton { get; set; }

    public bool ShowDeleteButton { get; set; }

    public bool AlwaysEnableCancelButton { get; set; }

    public bool DisplayInsertMessage { get; set; }

    public bool DisplayAutoNumberMessage { get; set; }

    public bool NumberFieldActive { get; set; } = true;

    public bool MultiSelectAutoNumberActive { get; set; }

    public bool ShowRelationsButton { get; set; } = true;

    public bool ActiveSheetOnly { get; set; }
}
