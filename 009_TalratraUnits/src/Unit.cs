using System;
using Talratra.Units.Properties;

namespace Talratra.Units
{
    /// <summary>
    /// Immutable after construction. A value in this unit equals value × SIFactor + SIOffset in the
    /// base unit of its class.
    /// </summary>
    public class Unit
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="Talratra.Units.Unit"/> class.
        /// </summary>
        /// <param name="name">Name.</param>
        /// <param name="sign">Sign.</param>
        /// <param name="identifier">Identifier.</param>
        /// <param name="siFactor">si factor.</param>
        /// <param name="siOffset">si offset.</param>
        /// <param name="unitClass">Unit class.</param>
        public Unit(string name, string sign, string identifier, double siFactor, double siOffset, EnumUnitClass unitClass)
        {
            this.Name = name;
            this.Sign = sign;
            this.Identifier = identifier;
            this.SIFactor = siFactor;
            this.SIOffset = siOffset;
            this.UnitClass = unitClass;
        }

        /// <summary>
        /// Gets the name.
        /// </summary>
        /// <value>The name.</value>
        public string Name
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets the sign.
        /// </summary>
        /// <value>The sign.</value>
        public string Sign
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets the identifier.
        /// </summary>
        /// <value>The identifier.</value>
        public string Identifier
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets the SI factor.
        /// </summary>
        /// <value>The SI factor.</value>
        public double SIFactor
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets the SI offset.
        /// </summary>
        /// <value>The SI offset.</value>
        public double SIOffset
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets the class of the unit.
        /// </summary>
        /// <value>The class of the unit.</value>
        public EnumUnitClass UnitClass
        {
            get;
            private set;
        }

        /// <summary>
        /// Converts a unit by its 'SIFactor' and 'SIOffset' values.
        /// </summary>
        /// <returns>The converted value.</returns>
        /// <param name="value">Value to be converted.</param>
        /// <param name="sourceUnit">Source unit.</param>
        /// <param name="targetUnit">Target unit.</param>
        /// <exception cref="Talratra.Units.UnitConversionException">When source and target units differ in their unit class.</exception>
        public static double Convert(double value, Unit sourceUnit, Unit targetUnit)
        {
            // Units of different classes share no base, so converting between them is refused.
            // Neither unit may be null.
            if (sourceUnit.UnitClass != targetUnit.UnitClass)
            {
                throw new UnitConversionException(Resources.Exception_ConversionError);
            }

            // Goes through the base unit. For 2 in to mm: 2 × 0.0254 + 0 = 0.0508 m, then (0.0508
            // − 0) / 0.001 = 50.8 mm.
            double tmp = value * sourceUnit.SIFactor + sourceUnit.SIOffset;
            // A target SIFactor of zero gives Infinity or NaN here, not an exception.
            return (tmp - targetUnit.SIOffset) / targetUnit.SIFactor;
        }

        /// <summary>
        /// Shows the sign, such as "mm", rather than the localized name.
        /// </summary>
        public override string ToString()
        {
            return this.Sign;
        }
    }
}
