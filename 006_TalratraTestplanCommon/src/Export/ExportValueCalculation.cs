/*
 * Wraps a calculation definition as an export value of one export type, taking its Id and display
 * name from the calculation.
 */
using Talratra.Testplan.Common.Calculations;
using Talratra.Testplan.Common.Calculations.Settings;
using System;

namespace Talratra.Testplan.Common.Export
{
    /// <summary>
    /// A export value coming from a calculation
    /// </summary>
    public class ExportValueCalculation : ExportValueBase
    {
        public ExportValueCalculation(CalculationDefinition calculation, ExportTypeInfo typeInfo)
             : base(calculation.Id, calculation.Name, typeInfo)
        {
            // No short name is passed to the base, so XmlName starts as "V" plus the first four Id
            // characters in upper case. A non-blank calculation name such as "Area" replaces that
            // with "Area".
            if (!string.IsNullOrWhiteSpace(calculation.Name))
            {
                XmlName = calculation.Name;
            }

            Calculation = calculation;
        }

        /// <summary>
        /// Defines the calculation
        /// </summary>
        public CalculationDefinition Calculation { get; private set; }

        /// <summary>
        /// Value type of this object
        /// </summary>
        public override EnumExportValueType ValueType
        {
            get
            {
                return EnumExportValueType.Calculation;
            }
        }

        public override bool IsTextSource
        {
            get
            {
                // The value counts as a text source only when the calculation yields a text
                // result.
                return Calculation.ResultType == EnumResultType.Text;
            }
        }
    }
}
