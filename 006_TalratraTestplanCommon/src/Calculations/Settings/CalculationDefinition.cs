/*
 * Plain settings object for one calculation; every property is freely settable, and this class
 * checks none of the values.
 */
using Talratra.Testplan.Common.Export;
using System;

namespace Talratra.Testplan.Common.Calculations.Settings
{
    public class CalculationDefinition
    {
        public Guid             Id      { get; set; }
        public string           Name    { get; set; }

        public EnumResultType   ResultType  { get; set; }

        public ExportTypeInfo ExportType { get; set; }
        /// <summary>
        /// Stored as plain text; nothing in this class parses it.
        /// </summary>
        public string Formula { get; set; }


    }
}
