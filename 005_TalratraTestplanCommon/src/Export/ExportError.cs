/*
 * Describes one export failure as text (step number, element type, message) plus the exception
 * behind it; all four values are set once through the constructor and read-only outside the class.
 */
using System;

namespace Talratra.Testplan.Common.Export
{
    public class ExportError
    {
        public ExportError(string number, string elementType, string message, Exception innerException)
        {
            Number = number;
            ElementType = elementType;
            Message = message;
            InnerException = innerException;
        }

        public string Number { get; private set; }

        public string ElementType { get; private set; }

        public string Message { get; private set; }

        public Exception InnerException { get; private set; }
    }
}
