namespace Talratra.Testplan.Common.Export
{
    /// <summary>
    /// Defines a validation error for a test step
    /// </summary>
    public class ValidationError
    {
        /// <summary>
        /// The number of the measuring point
        /// </summary>
        public string Number { get; set; }

        /// <summary>
        /// Validation message
        /// </summary>
        public string Message { get; set; }

        /// <summary>
        /// Value of current test step
        /// </summary>
        public string CurrentValue { get; set; }

        /// <summary>
        /// Comparison value
        /// </summary>
        public string CompareValue { get; set; }
    }
}
