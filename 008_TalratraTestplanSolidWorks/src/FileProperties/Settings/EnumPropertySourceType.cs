/*
 * Two property sources, with Drawing as the default zero value.
 */
namespace Talratra.Testplan.SolidWorks.FileProperties.Settings
{
    public enum EnumPropertySourceType
    {
        Drawing,
        PartAssembly
    }
}
