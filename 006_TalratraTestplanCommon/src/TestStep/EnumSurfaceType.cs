/*
 * Surface kinds start at 1, so default(EnumSurfaceType) is 0, which has no name.
 */
namespace Talratra.Testplan.Common.TestStep
{
    public enum EnumSurfaceType
    {
        Default = 1,
        MachiningRequired = 2,
        MaterialRemovalProhibited = 3
    }
}
