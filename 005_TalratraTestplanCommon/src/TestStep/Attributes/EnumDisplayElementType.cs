/*
 * Three kinds of display element: list function, convert function or type property.
 */
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.TestStep.Messages;

namespace Talratra.Testplan.Common.TestStep.Attributes
{
    public enum EnumDisplayElementType
    {
        ListFunction,
        ConvertFunction,
        TypeProperty
    }
}
