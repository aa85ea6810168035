using System;
using System.Linq;
using System.Reflection;
using Talratra.Testplan.Common.Export.Attributes;
using Talratra.Testplan.Common.Export.Translators;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export
{
    /// <summary>
    /// A export value coming from a view
    /// </summary>
    public class ExportValueTestStep : ExportValueBase
    {
        public ExportValueTestStep(Guid id, string displayName, string calculationShortName, string xmlName, bool isNumber, Type translatorType, PropertyInfo valueProperty, ExportTypeInfo typeInfo, bool isEmptyFlag)
            : this(id, displayName, calculationShortName, xmlName, isNumber, translatorType, valueProperty, null, null, typeInfo, isEmptyFlag)
        { }

        /// <summary>
        /// The xmlName argument always replaces the name the base computed, even when it is null or
        /// empty.
        /// </summary>
        public ExportValueTestStep(Guid id, string displayName, string calculationShortName, string xmlName, bool isNumber, Type translatorType, PropertyInfo valueProperty, PropertyInfo childProperty, PropertyInfo nextChildProperty, ExportTypeInfo typeInfo, bool isEmptyFlag)
            : base(id, displayName, typeInfo, calculationShortName)
        {
            IsNumber = isNumber;
            IsEmptyFlag = isEmptyFlag;
            Translator = GetTranslatorByType(translatorType);
            ValueProperty = valueProperty;
            ChildProperty = childProperty;
            NextChildProperty = nextChildProperty;
            XmlName = xmlName;
        }

        /// <summary>
        /// Value type of this object
        /// </summary>
        public override EnumExportValueType ValueType
        {
            get
            {
                return EnumExportValueType.TestStep;
            }
        }

        /// <summary>
        /// Export this value as number
        /// </summary>
        public bool IsNumber { get; private set; }

        /// <summary>
        /// Marks this value as empty flag
        /// </summary>
        public bool IsEmptyFlag { get; private set; }

        /// <summary>
        /// Translator for this value
        /// </summary>
        public TranslatorBase Translator { get; private set; }

        /// <summary>
        /// Property where the value is coming from
        /// </summary>
        public PropertyInfo ValueProperty { get; private set; }

        /// <summary>
        /// Child property of the value property
        /// </summary>
        public PropertyInfo ChildProperty { get; private set; }

        /// <summary>
        /// Child property of the child property
        /// </summary>
        public PropertyInfo NextChildProperty { get; private set; }

        /// <summary>
        /// Verifies if the value has predefined properties, like enumerations
        /// </summary>
        public override bool HasPredefinedValues
        {
            get
            {
                // The deepest property that is set decides the type, as in IsTextSource.
                var type = ChildProperty == null ? ValueProperty.PropertyType : ChildProperty.PropertyType;
                if (NextChildProperty != null)
                    type = NextChildProperty.PropertyType;
                return type.IsEnum;
            }
        }

        public override bool IsTextSource {
            get
            {
                // The deepest property that is set decides the type.
                Type propertyType = ValueProperty.PropertyType;
                if (ChildProperty != null)
                    propertyType = ChildProperty.PropertyType;

                if (NextChildProperty != null)
                    propertyType = NextChildProperty.PropertyType;

                return propertyType == typeof(string);
            }
        }

        /// <summary>
        /// Returns null when no type is given, when the type has no public parameterless
        /// constructor, when the constructor throws, or when the type is not a TranslatorBase.
        /// </summary>
        private TranslatorBase GetTranslatorByType(Type translatorType)
        {
            if (translatorType == null)
                return null;

            TranslatorBase translator = null;

            try
            {
                translator = translatorType.GetConstructor(Type.EmptyTypes).Invoke(null) as TranslatorBase;
            }
            catch(Exception) { }

            return translator;
        }
    }
}
