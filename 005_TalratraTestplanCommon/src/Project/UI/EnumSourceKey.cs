namespace Talratra.Testplan.Common.Project.UI
{
    /// <summary>
    /// Source type keys the parameter editor looks up by number (SourceTypeInfo.GetByKey takes an int).
    /// Project_invalid is the manual source (-2), whose parameters the editor hides, as the VB editor does.
    /// </summary>
    public static class EnumSourceKey
    {
        public const int Project_invalid = -2;
    }
}
