namespace Talratra.Testplan.Common.Options
{
    /// <summary>
    /// Type defining the source of a changed option
    /// </summary>
    public enum EnumOptionChangedSource
    {
        /// <summary>
        /// Identifies which options area caused a settings change.
        /// </summary>
        TestStepProperties,
        Calculations,
        ProjectParameterDefinitions,
    }
}
