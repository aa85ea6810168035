using Talratra.Testplan.Common.Properties;
using System;

namespace Talratra.Testplan.Common.CustomProperties
{
    /// <summary>
    /// Marks a property as a value group; only one per property.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false)]
    public class PropertyValueGroupAttribute : Attribute
    {
        /// <summary>
        /// Creates attribute instance.
        /// </summary>
        /// <param name="id">ID of export value.</param>
        /// <param name="resourceName">Resource name of the display name of export value/group.</param>
        public PropertyValueGroupAttribute(string id, string resourceName)
        {
            // Throws when the id is not a valid GUID string.
            Id = new Guid(id);
            string displayName = Resources.ResourceManager.GetString(resourceName);
            if (string.IsNullOrEmpty(displayName))
            {
                // Unlike the export attributes, this falls back to a general "resource not found"
                // text.
                displayName = Resources.ResourceValue_NotFound;
            }
            DisplayName = displayName;
        }

        /// <summary>
        /// ID of export value/ export group.
        /// </summary>
        public Guid Id { get; private set; }
        /// <summary>
        /// Display name of export value/group.
        /// </summary>
        public string DisplayName { get; private set; }
    }
}
