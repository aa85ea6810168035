using System.Collections.Generic;

namespace Talratra.Testplan.Common.CustomProperties
{
    /// <summary>
    /// Definition of a custom property; list properties keep their selectable entries in
    /// ListValues.
    /// </summary>
    public class PropertyDefinition
    {
        /// <summary>
        /// Key.
        /// </summary>
        public System.Guid Id { get; set; }

        /// <summary>
        /// Display name.
        /// </summary>
        public string DisplayName { get; set; }

        /// <summary>
        /// Calcualtion name for results.
        /// </summary>
        public string CalculationName { get; set; }

        /// <summary>
        /// Calculation name enclosed in braces.
        /// </summary>
        public string CalculationShortName 
        { 
            get
            {
                // Example: CalculationName "Torque" gives "{Torque}".
                return "{" + CalculationName + "}";
            }
        }

        /// <summary>
        /// Property type.
        /// </summary>
        public EnumPropertyType PropertyType { get; set; }

        /// <summary>
        /// List values.
        /// </summary>
        public List<ListValueDefinition> ListValues { get; private set; } = new List<ListValueDefinition>();

        /// <summary>
        /// TestStepType.
        /// </summary>
        public Talratra.Testplan.Common.TestStep.EnumTestStepType TestStepType { get; set; } = Talratra.Testplan.Common.TestStep.EnumTestStepType.Undefined;

        /// <summary>
        /// Defines the rank for ordering.
        /// </summary>
        public int Rank { get; set; }

        /// <summary>
        /// true if is custom result
        /// </summary>
        public bool IsValue { get; set; }

        /// <summary>
        /// true if is build in result.
        /// </summary>
        public bool IsBuildIn { get; set; }

        /// <summary>
        /// Returns the displayname.
        /// </summary>
        /// <returns>The displayname.</returns>
        public override string ToString()
        {
            return DisplayName;
        }
    }
}
