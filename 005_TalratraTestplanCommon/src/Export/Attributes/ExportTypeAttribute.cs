using Talratra.Testplan.Common.Properties;
using System;

namespace Talratra.Testplan.Common.Export.Attributes
{
    /// <summary>
    /// Marks a class as an export type; the class may carry several.
    /// </summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = true)]
    public class ExportTypeAttribute : Attribute
    {
        /// <summary>
        /// Creates attribute instance.
        /// </summary>
        /// <param name="id">ID of export value.</param>
        /// <param name="resourceName">Resource name of the display name of export value/group.</param>
        /// <param name="propertyGroupId">ID of corresponding property group.</param>
        public ExportTypeAttribute(string id, string resourceName, string propertyGroupId) 
            : this(id, resourceName, propertyGroupId, "", "")
        {
        }

        /// <summary>
        /// Creates attribute instance.
        /// </summary>
        /// <param name="id">ID of export value.</param>
        /// <param name="resourceName">Resource name of the display name of export value/group.</param>
        /// <param name="propertyGroupId">ID of corresponding property group.</param>
        /// <param name="exportProperty">Name of the property containing the value.</param>
        public ExportTypeAttribute(string id, string resourceName, string propertyGroupId, string exportProperty)
            : this(id, resourceName, propertyGroupId, exportProperty, "")
        {
        }

        /// <summary>
        /// Creates attribute instance.
        /// </summary>
        /// <param name="id">ID of export value.</param>
        /// <param name="resourceName">Resource name of the display name of export value/group.</param>
        /// <param name="propertyGroupId">ID of corresponding property group.</param>
        /// <param name="exportProperty">Name of the property containing the value.</param>
        /// <param name="overwriteDimensionClassProperty">Name of the property overwriting the dimension class of a TestStepValue.</param>
        public ExportTypeAttribute(string id, string resourceName, string propertyGroupId, string exportProperty, string overwriteDimensionClassProperty)
        {
            Id = id;
            PropertyGroupId = propertyGroupId;
            ExportProperty = exportProperty;
            OverwriteDimensionClassProperty = overwriteDimensionClassProperty;
            // Display names come from resources; a missing or empty resource shows a "not found"
            // text instead of throwing.
            string displayName = Resources.ResourceManager.GetString(resourceName);
            if(string.IsNullOrEmpty(displayName))
            {
                displayName = Resources.ExportValue_NotFound;
            }
            DisplayName = displayName;
        }

        /// <summary>
        /// ID of export value/ export group.
        /// </summary>
        public string Id { get; private set; }
        /// <summary>
        /// ID of corresponding property group.
        /// </summary>
        public string PropertyGroupId { get; private set; }
        /// <summary>
        /// Display name of export value/group.
        /// </summary>
        public string DisplayName { get; private set; }
        /// <summary>
        /// Property containing the value.
        /// </summary>
        public string ExportProperty { get; private set; }
        /// <summary>
        /// Property containing the dimension class (optional).
        /// </summary>
        public string OverwriteDimensionClassProperty { get; private set; }
    }
}
