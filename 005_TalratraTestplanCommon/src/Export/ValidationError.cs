/*
 * Plain data describing one mismatch: step number, message, and the current and compared values as
 * display text.
 */
namespace Talratra.Testplan.Common.Export
{
    public class ValidationError
    {
        public string Number { get; set; }

        public string Message { get; set; }

        public string CurrentValue { get; set; }

        public string CompareValue { get; set; }
    }
}
