namespace Talratra.Testplan.Common.JALNENOR
{
    /// <summary>
    /// One finding of the check that JALNENORDocument.Save runs before it writes the file.
    /// </summary>
    public class ValidationResult
    {
        public ValidationResult(EnumValidationErrorType errorType, string message)
        {
            ErrorType = errorType;
            Message = message;
        }

        public EnumValidationErrorType ErrorType { get; }

        public string Message { get; }
    }
}
