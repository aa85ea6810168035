/*
 * Source markers using negative values: Editor is -1 and Manual is -2.
 */
namespace Talratra.Testplan.Common.Project
{
    public enum EnumSourceType
    {
        Editor = -1,
        Manual = -2
    }
}
