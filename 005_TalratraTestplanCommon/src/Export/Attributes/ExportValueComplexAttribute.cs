using Talratra.Testplan.Common.Properties;
using System;

namespace Talratra.Testplan.Common.Export.Attributes
{
    /// <summary>
    /// Marks a property exported through a named property of its value; several per property are
    /// allowed.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = true)]
    public class ExportValueComplexAttribute : Attribute
    {
        /// <summary>
        /// Creates attribute instance.
        /// </summary>
        /// <param name="id">ID of export value.</param>
        /// <param name="typeId">ID of type value belongs to.</param>
        /// <param name="resourceName">Resource name of the display name for export.</param>
        /// <param name="propertyName">Property name.</param>
        public ExportValueComplexAttribute(string id, string typeId, string resourceName, string propertyName, string calculationShortName, string xmlName) :
            this(id, typeId, resourceName, propertyName, calculationShortName, xmlName, null)
        {

        }

        /// <summary>
        /// Creates attribute instance.
        /// </summary>
        /// <param name="id">ID of export value.</param>
        /// <param name="typeId">ID of type value belongs to.</param>
        /// <param name="resourceName">Resource name of the display name for export.</param>
        /// <param name="propertyName">Property name.</param>
        /// <param name="valueTranslatorType">Type of SpecialValueTranslator class.</param>
        public ExportValueComplexAttribute(string id, string typeId, string resourceName, string propertyName, string calculationShortName, string xmlName, Type valueTranslatorType)
        {
            // The id string must parse as a GUID, otherwise reading the attribute fails.
            Id = new Guid(id);
            ValueType = typeId;
            PropertyName = propertyName;
            TranslatorType = valueTranslatorType;

            CalculationShortName = calculationShortName;
            XmlName = xmlName;

            // A missing resource falls back to the "not found" text.
            string displayName = Resources.ResourceManager.GetString(resourceName);
            if (string.IsNullOrEmpty(displayName))
            {
                displayName = Resources.ExportValue_NotFound;
            }
            DisplayName = displayName;
        }

        /// <summary>
        /// ID of export value/ export group.
        /// </summary>
        public Guid Id { get; private set; }
        /// <summary>
        /// Value type of export value.
        /// </summary>
        public string ValueType { get; private set; }
        /// <summary>
        /// Display name of export value/group.
        /// </summary>
        public string DisplayName { get; private set; }
        /// <summary>
        /// Property name.
        /// </summary>
        public string PropertyName { get; private set; }
        /// <summary>
        /// Short/unique name of calculation value (no spaces; use camel case).
        /// </summary>
        public string CalculationShortName { get; private set; }
        /// <summary>
        /// String stored in export file.
        /// </summary>
        public string XmlName { get; private set; }
        /// <summary>
        /// Type of SpecialValueTranslator class.
        /// </summary>
        public Type TranslatorType { get; private set; }
    }
}
