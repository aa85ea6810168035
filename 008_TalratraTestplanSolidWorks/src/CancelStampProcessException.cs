/*
 * Exception with no message or data that marks a cancelled stamp process.
 */
using System;

namespace Talratra.Testplan.SolidWorks
{
    public class CancelStampProcessException : Exception
    {
        public CancelStampProcessException() { }
    }
}
