/*
 * Validates an integer, with an overload that also takes a page number.
 */
using Talratra.Testplan.Common.Project;

namespace Talratra.Testplan.Common
{
    public interface INumberValidator
    {
        bool ValidateNumber(int number);

        bool ValidateNumber(int number, int page);
    }
}
