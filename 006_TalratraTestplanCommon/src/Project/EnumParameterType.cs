/*
 * Data types a project parameter can hold, numbered 0 to 4.
 */
namespace Talratra.Testplan.Common.Project
{
    public enum EnumParameterType
    {
        Text,
        Integer,
        Double,
        Date,
        Bool
    }
}
