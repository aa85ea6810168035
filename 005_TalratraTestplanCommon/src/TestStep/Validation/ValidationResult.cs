namespace Talratra.Testplan.Common.TestStep.Validation
{
    /// <summary>
    /// Outcome of a check. Valid results always carry error number 0, and failed ones carry the
    /// given number.
    /// </summary>
    public class ValidationResult
    {
        /// <summary>
        /// Initializes a new instance of type ValidationResult
        /// </summary>
        public ValidationResult()
        {
            this.Valid = true;
            this.ErrorNumber = 0;
        }

        /// <summary>
        /// Initializes a new instance of type ValidationResult
        /// </summary>
        /// <param name="number">Error number</param>
        public ValidationResult(int number)
        {
            // Any number passed here marks the result invalid, even 0.
            this.Valid = false;
            this.ErrorNumber = number;
        }

        /// <summary>
        /// Determines if the data is valid
        /// </summary>
        public bool Valid { get; private set; }

        /// <summary>
        /// Gets the error number
        /// </summary>
        public int ErrorNumber { get; private set; }
    }
}
