using System;
using System.Collections.Generic;

namespace Talratra.Testplan.Common.JALNENOR
{
    /// <summary>
    /// Outcome of JALNENORDocument.Save: the result type, the findings of the check and, for
    /// UnexpectedFailure, the exception.
    /// </summary>
    public class SaveResult
    {
        public EnumSaveResultType ResultType { get; internal set; }

        public List<ValidationResult> ValidationResults { get; } = new List<ValidationResult>();

        public Exception Exception { get; internal set; }
    }
}
