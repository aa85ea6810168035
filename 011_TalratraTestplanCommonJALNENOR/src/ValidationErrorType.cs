/*
 * Enumerates validation severities and possible save outcomes.
 */
namespace Talratra.Testplan.Common.JALNENOR
{
    public enum EnumValidationErrorType
    {
        Error,
        Warning
    }

    public enum EnumSaveResultType
    {
        Success,
        SuccessWithWarning,
        ValidationFailed,
        /// <summary>
        /// Fixed at 99; the preceding members are 0 to 2.
        /// </summary>
        UnexpectedFailure = 99
    }
}
