using Talratra.Testplan.Common.Properties;
using System;

namespace Talratra.Testplan.Common.TestStep.Attributes
{
    /// <summary>
    /// Configures TestStep Values
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false)]
    public class TestStepValueAttribute : Attribute
    {
        /// <summary>
        /// Class Constructor
        /// </summary>
        /// <param name="id">Unique Value ID in Guid as String</param>
        /// <param name="resourceName">Resource Identifier for Value Name</param>
        public TestStepValueAttribute(string id, string resourceName) : this(id, resourceName, "", "", null) { }
        /// <summary>
        /// Class Constructor
        /// </summary>
        /// <param name="id">Unique Value ID as a string</param>
        /// <param name="resourceName">Resource Identifier for Value Name</param>
        /// <param name="deviationProperty">Deviation Property Name</param>
        /// <param name="precisionProperty">Precision Property Name</param>
        public TestStepValueAttribute(string id, string resourceName, string deviationProperty, string precisionProperty) : this(id, resourceName, deviationProperty, precisionProperty, null) { }
        /// <summary>
        /// Class Constructor
        /// </summary>
        /// <param name="id">Unique Value ID as a string</param>
        /// <param name="resourceName">Resource Identifier for Value Name</param>
        /// <param name="deviationProperty">Deviation Property Name</param>
        /// <param name="precisionProperty">Precision Property Name</param>
        /// <param name="displayType">Type for GUI Layout Element</param>
        public TestStepValueAttribute(string id, string resourceName, string deviationProperty, string precisionProperty, Type displayType)
        {
            //save information in properties
            this.Id = new Guid(id);
            // The shorter constructors pass empty property names and a null DisplayType.
            this.DeviationProperty = deviationProperty;
            this.PrecisionProperty = precisionProperty;
            this.DisplayType = displayType;

            //get resource name
            string displayName = Resources.ResourceManager.GetString(resourceName);
            // A missing or empty resource falls back to ExportValue_NotFound instead of showing a
            // blank name.
            if (string.IsNullOrEmpty(displayName))
                displayName = Resources.ExportValue_NotFound;
            this.DisplayName = displayName;
        }
        /// <summary>
        /// Gets Value ID
        /// </summary>
        public Guid Id { get; private set; }
        /// <summary>
        /// Gets Value Name
        /// </summary>
        public string DisplayName { get; private set; }
        /// <summary>
        /// Gets Deviation Property Name
        /// </summary>
        public string DeviationProperty { get; private set; } = "";
        /// <summary>
        /// Gets Precision Property Name
        /// </summary>
        public string PrecisionProperty { get; private set; } = "";
        /// <summary>
        /// Gets Display Type
        /// </summary>
        public Type DisplayType { get; private set; }
    }
}
