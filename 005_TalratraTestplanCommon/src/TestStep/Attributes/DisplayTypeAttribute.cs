using System;

namespace Talratra.Testplan.Common.TestStep.Attributes
{
    /// <summary>
    /// Configures Display Type
    /// </summary>
    [AttributeUsage(AttributeTargets.Method | AttributeTargets.Property, AllowMultiple = false)]
    public class DisplayTypeAttribute : Attribute
    {
        /// <summary>
        /// Class Constructor
        /// </summary>
        /// <param name="elementType">Defines Test Steps Element Type</param>
        public DisplayTypeAttribute(EnumDisplayElementType elementType)
        {
            //save information in properties
            this.ElementType = elementType;
        }
        /// <summary>
        /// Gets Test Step Element Type
        /// </summary>
        public EnumDisplayElementType ElementType { get; private set; }
    }
}
