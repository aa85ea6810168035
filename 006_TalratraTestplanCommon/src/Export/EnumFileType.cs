/*
 * Export file formats, implicitly numbered 0 to 3 in declaration order.
 */
namespace Talratra.Testplan.Common.Export
{
    public enum EnumFileType
    {
        Csv,
        Excel,
        Jalnenor,
        Xml
    }
}
