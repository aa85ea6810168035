/*
 * Records one export failure: its number, element type, message and underlying exception, which
 * the constructor stores and the private setters keep from being changed outside the class.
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
