using System;

namespace Talratra.Units
{
    /// <summary>
    /// Unit conversion exception.
    /// </summary>
    public class UnitConversionException : Exception
    {
        /// <summary>
        /// Thrown by Unit.Convert when source and target classes differ.
        /// </summary>
        public UnitConversionException(string message) : base(message) {}
    }
}
