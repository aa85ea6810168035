/*
 * Contract for checking a number, either alone or together with a page number.
 */
namespace Talratra.Testplan.Common
{
    public interface INumberValidator
    {
        bool ValidateNumber(int number);
        bool ValidateNumber(int number, int page);
    }
}
