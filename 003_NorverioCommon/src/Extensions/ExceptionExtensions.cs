/*
 * Joins each exception's ToString text down the InnerException chain, one per line, and stops at
 * the first null inner exception. Calling it on null throws NullReferenceException.
 */
using System;

namespace Norverio.Common.Extensions
{
    public static class ExceptionExtensions
    {
        public static string GetCompleteMessage(this Exception exception)
        {
            var msg = exception.ToString();
            if (exception.InnerException != null)
            {
                msg += Environment.NewLine + GetCompleteMessage(exception.InnerException);
            }
            return msg;
        }
    }
}
