/*
 * Identifies which options area raised a settings change notification.
 */
namespace Talratra.Testplan.Common.Options
{
    public enum EnumOptionChangedSource
    {
        TestStepProperties,
        Calculations
    }
}
