/*
 * Wraps a list of export errors so that one throw can report several failures.
 */
using System;
using System.Collections.Generic;

namespace Talratra.Testplan.Common.Export
{
    public class ExportException : Exception
    {
        /// <summary>
        /// List of errors.
        /// </summary>
        public List<ExportError> Errors { get; private set; } = new List<ExportError>();

        public ExportException(List<ExportError> errors)
        {
            // The given list replaces the initial empty one, so a null argument leaves Errors
            // null.
            Errors = errors;
        }
    }
}
