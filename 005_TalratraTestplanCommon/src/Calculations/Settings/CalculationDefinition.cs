/*
 * Holds one named calculation with an Id, its formula, its result type and the export type it
 * belongs to. ToString returns the name, so lists of definitions show that name.
 */
using Talratra.Testplan.Common.Export;
using System;

namespace Talratra.Testplan.Common.Calculations.Settings
{
    public class CalculationDefinition
    {
        #region properties

        public Guid Id { get; set; }

        public string Name { get; set; }

        public EnumResultType ResultType { get; set; }

        public ExportTypeInfo ExportType { get; set; }

        public string Formula { get; set; }

        #endregion

        #region public methods

        /// <summary>
        /// Returns Name unchanged, so a null Name gives a null string.
        /// </summary>
        public override string ToString()
        {
            return Name;
        }

        #endregion
    }
}
