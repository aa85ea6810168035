/*
 * Yes or no flag for full thread depth, with No as 0.
 */
namespace Talratra.Testplan.Common.TestStep
{
    public enum EnumThreadFullDepthType
    {
        No = 0,
        Yes = 1
    }
}
