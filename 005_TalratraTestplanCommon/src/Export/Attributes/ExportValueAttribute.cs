using Talratra.Testplan.Common.Properties;
using System;

namespace Talratra.Testplan.Common.Export.Attributes
{
    /// <summary>
    /// Marks a property as an export value; several may be placed on one property.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = true)]
    public class ExportValueAttribute : Attribute
    {
        /// <summary>
        /// Creates attribute instance.
        /// </summary>
        /// <param name="id">ID of export value.</param>
        /// <param name="typeId">ID of type value belongs to.</param>
        /// <param name="resourceName">Resource name of the display name of export value/group.</param>
        public ExportValueAttribute(string id, string typeId, string resourceName, string calculationShortName, string xmlName)
            : this(id, typeId, resourceName, calculationShortName, xmlName, false, null)
        {
        }

        /// <summary>
        /// Creates attribute instance.
        /// </summary>
        /// <param name="id">ID of export value.</param>
        /// <param name="typeId">ID of type value belongs to.</param>
        /// <param name="resourceName">Resource name of the display name of export value/group.</param>
        /// <param name="isNumber">true, if value is numerical</param>
        public ExportValueAttribute(string id, string typeId, string resourceName, string calculationShortName, string xmlName, bool isNumber)
            : this(id, typeId, resourceName, calculationShortName, xmlName, isNumber, null)
        {
        }

        /// <summary>
        /// Creates attribute instance.
        /// </summary>
        /// <param name="id">ID of export value.</param>
        /// <param name="typeId">ID of type value belongs to.</param>
        /// <param name="resourceName">Resource name of the display name of export value/group.</param>
        /// <param name="valueTranslatorType">Type of SpecialValueTranslator class.</param>
        public ExportValueAttribute(string id, string typeId, string resourceName, string calculationShortName, string xmlName, Type valueTranslatorType)
            : this(id, typeId, resourceName, calculationShortName, xmlName, false, valueTranslatorType)
        {
        }

        /// <summary>
        /// Creates attribute instance.
        /// </summary>
        /// <param name="id">ID of export value.</param>
        /// <param name="typeId">ID of type value belongs to.</param>
        /// <param name="resourceName">Resource name of the display name of export value/group.</param>
        /// <param name="isNumber">true, if value is numerical.</param>
        /// <param name="valueTranslatorType">Type of SpecialValueTranslator class.</param>
        public ExportValueAttribute(string id, string typeId, string resourceName, string calculationShortName, string xmlName, bool isNumber, Type valueTranslatorType)
            : this(id, typeId, resourceName, calculationShortName, xmlName, isNumber, valueTranslatorType, false)
        {
        }

        /// <summary>
        /// Creates attribute instance.
        /// </summary>
        /// <param name="id">ID of export value.</param>
        /// <param name="typeId">ID of type value belongs to.</param>
        /// <param name="resourceName">Resource name of the display name of export value/group.</param>
        /// <param name="isNumber">true, if value is numerical.</param>
        /// <param name="valueTranslatorType">Type of SpecialValueTranslator class.</param>
        /// <param name="isEmptyFlag">true, if value represents an empty flag (e.g. parameter is not set).</param>
        public ExportValueAttribute(string id, string typeId, string resourceName, string calculationShortName, string xmlName, bool isNumber, Type valueTranslatorType, bool isEmptyFlag)
        {
            // The id must be a valid GUID string, otherwise the constructor throws and the
            // attribute cannot be read.
            Id = new Guid(id);
            ValueType = typeId;
            IsNumber = isNumber;
            TranslatorType = valueTranslatorType;

            CalculationShortName = calculationShortName;
            IsEmptyFlag = isEmptyFlag;
            // An unknown resource name yields the "not found" text, so display names are never
            // empty.
            string displayName = Resources.ResourceManager.GetString(resourceName);
            if (string.IsNullOrEmpty(displayName))
            {
                displayName = Resources.ExportValue_NotFound;
            }
            DisplayName = displayName;
            XmlName = xmlName;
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
        /// true, if value is numerical.
        /// </summary>
        public bool IsNumber { get; private set; }
        /// <summary>
        /// true, if value represents an empty flag (e.g. parameter is not set).
        /// </summary>
        public bool IsEmptyFlag { get; private set; }
        /// <summary>
        /// Type of SpecialValueTranslator class.
        /// </summary>
        public Type TranslatorType { get; private set; }
        /// <summary>
        /// Short/unique name of calculation value (no spaces; use camel case).
        /// </summary>
        public string CalculationShortName { get; private set; }
        /// <summary>
        /// String stored in export file.
        /// </summary>
        public string XmlName { get; private set; }
    }
}
