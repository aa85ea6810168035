namespace Talratra.Testplan.Common.TestStep.UI
{
    /// <summary>
    /// Error numbers the edit controls hand to ValidationResult(int).
    /// </summary>
    public static class ErrorCode
    {
        public const int EC_123_GenericError = 123;
    }

    /// <summary>
    /// Error numbers of missing values, handed to ValidationResult(int).
    /// </summary>
    public static class EnumErrorMessage
    {
        public const int ValueMissing = 124;
    }
}
