using Talratra.Testplan.Common.Calculations;
using Talratra.Testplan.Common.Calculations.Settings;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Export.Attributes;
using Talratra.Testplan.Common.TestStep;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace Talratra.Testplan.Common.Export
{
    /// <summary>
    /// Base class for views and calculations
    /// </summary>
    public abstract class ExportValueBase
    {
        /// <summary>
        /// Create a new ExportValueBase object
        /// </summary>
        /// <param name="id">Id of this value</param>
        /// <param name="displayName">Name of displaying this value</param>
        /// <param name="typeInfo">Information about the parent type</param>
        public ExportValueBase(Guid id, string displayName, ExportTypeInfo typeInfo)
            : this(id, displayName, typeInfo, "") { }

        /// <summary>
        /// Create a new ExportValueBase object
        /// </summary>
        /// <param name="id">Id of this value</param>
        /// <param name="displayName">Name of displaying this value</param>
        /// <param name="typeInfo">Information about the parent type</param>
        /// <param name="calculationShortName">Short name in calculation</param>
        public ExportValueBase(Guid id, string displayName, ExportTypeInfo typeInfo, string calculationShortName)
        {
            Id = id;
            DisplayName = displayName;
            TypeInfo = typeInfo;
            CalculationShortName = calculationShortName;
            // The default XML name is "V" followed by the first four hex digits of the id in upper
            // case, for example "VA1B2". A usable short name below overrides it.
            XmlName = "V" + Id.ToString().Substring(0, 4).ToUpperInvariant();

            string shortName = "";
            if (!string.IsNullOrWhiteSpace(calculationShortName))
            {
                // Braces are removed so that a short name such as "{L1}" becomes "L1".
                shortName = calculationShortName.Replace("{", "").Replace("}", "");
            }

            if (!string.IsNullOrWhiteSpace(shortName))
            {
                XmlName = shortName;
            }
        }

        /// <summary>
        /// Get the unique identifer
        /// </summary>
        public Guid Id { get; private set; }

        /// <summary>
        /// Get the display name
        /// </summary>
        public string DisplayName { get; private set; }

        /// <summary>
        /// Get the parent export type
        /// </summary>
        public ExportTypeInfo TypeInfo { get; private set; }

        /// <summary>
        /// Get the value type
        /// </summary>
        public abstract EnumExportValueType ValueType { get; }

        /// <summary>
        /// Get if the value is a text source
        /// </summary>
        public abstract bool IsTextSource { get; }

        /// <summary>
        /// Get the short name in calculation
        /// </summary>
        public string CalculationShortName { get; private set; } = "";

        /// <summary>
        /// Gets the xml name
        /// </summary>
        public string XmlName { get; protected set; } = "";

        /// <summary>
        /// Get if the value hast predefined values
        /// </summary>
        public virtual bool HasPredefinedValues { get; private set; }

        /// <summary>
        /// Get persistent settings of custom properties
        /// </summary>
        public static CustomProperties.Settings.SettingsHandler PropertySettingsHandler { get; set; }

        /// <summary>
        /// Gets persistent settings of calculations
        /// </summary>
        public static Calculations.Settings.SettingsHandler CalculationSettingsHandler { get; set; }

        /// <summary>
        /// Get the display name of this value
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            return DisplayName;
        }

        /// <summary>
        /// Create a new ExportValuBase collection for the specified export type
        /// </summary>
        /// <param name="typeInfo">Export type settings</param>
        /// <returns>The new collection</returns>
        public static List<ExportValueBase> InitValues(ExportTypeInfo typeInfo)
        {
            List<ExportValueBase> values = new List<ExportValueBase>();

            foreach (PropertyInfo property in typeInfo.ObjectType.GetProperties())
            {
                foreach (var exportValue in property.GetCustomAttributes(typeof(ExportValueAttribute), true).Cast<ExportValueAttribute>().ToList())
                {
                    PropertyInfo currentValueProperty = property;
                    // An attribute without a ValueType applies to every export type; otherwise it
                    // must match the type id, ignoring case.
                    if (string.Equals(exportValue.ValueType, typeInfo.Id, StringComparison.OrdinalIgnoreCase) || string.IsNullOrEmpty(exportValue.ValueType))
                    {
                        // For this one value id, types that set an overwrite property read from
                        // that property instead.
                        if (typeInfo.OverwriteDimensionClassProperty != null && exportValue.Id == new Guid("{F010FDE0-A1AE-4990-8CA8-741C2B8CCDD5}"))
                            currentValueProperty = typeInfo.OverwriteDimensionClassProperty;

                        values.Add(new ExportValueTestStep(exportValue.Id, exportValue.DisplayName, exportValue.CalculationShortName, exportValue.XmlName, exportValue.IsNumber, exportValue.TranslatorType, currentValueProperty, typeInfo, exportValue.IsEmptyFlag));
                    }
                }

                List<ExportValueComplexAttribute> exportTypeAttributes = property.GetCustomAttributes(typeof(ExportValueComplexAttribute), true).Cast<ExportValueComplexAttribute>().ToList();
                PropertyInfo currentValueProperty2 = null;
                PropertyInfo currentValuePropertyChild = null;
                foreach (var exportValue in exportTypeAttributes)
                {
                    currentValuePropertyChild = null;
                    if (string.Equals(exportValue.ValueType, typeInfo.Id, StringComparison.OrdinalIgnoreCase) || string.IsNullOrEmpty(exportValue.ValueType))
                    {
                        // Only one level of nesting is supported: the text before the first dot
                        // names the property and the rest names its child.
                        if (exportValue.PropertyName.Contains("."))
                        {
                            int indexOfDot = exportValue.PropertyName.IndexOf('.');
                            currentValueProperty2 = property.PropertyType.GetProperty(exportValue.PropertyName.Substring(0, indexOfDot));
                            // If the first part does not resolve, this line throws before the null
                            // check below can run.
                            currentValuePropertyChild = currentValueProperty2.PropertyType.GetProperty(exportValue.PropertyName.Substring(indexOfDot + 1, exportValue.PropertyName.Length - indexOfDot - 1));
                        }
                        else
                            currentValueProperty2 = property.PropertyType.GetProperty(exportValue.PropertyName);

                        // Names that cannot be resolved are skipped without any error.
                        if (currentValueProperty2 != null)
                        {
                            values.Add(new ExportValueTestStep(exportValue.Id, exportValue.DisplayName, exportValue.CalculationShortName, exportValue.XmlName, false, exportValue.TranslatorType, property, currentValueProperty2, currentValuePropertyChild, typeInfo, false));
                        }
                    }
                }
            }

            PropertySettingsHandler.CommonPropertyDefinitions.Where(d => d.TestStepType == EnumTestStepType.Undefined || d.TestStepType == typeInfo.TestStepType).ToList().ForEach(p => values.Add(new ExportValueProperty(p, typeInfo)));

            // Value property definitions are added only to types that have a property group.
            if (typeInfo.PropertyGroupId != Guid.Empty)
                PropertySettingsHandler.ValuePropertyDefinitions.ForEach(p => values.Add(new ExportValueProperty(p, typeInfo)));

            // Calculations bound to Undefined apply to every test step type.
            CalculationSettingsHandler.Calculations.Where(c => c.ExportType.TestStepType == EnumTestStepType.Undefined || c.ExportType.TestStepType == typeInfo.TestStepType).ToList().ForEach(c => values.Add(new ExportValueCalculation(c, typeInfo)));

            return values;
        }
    }
}
