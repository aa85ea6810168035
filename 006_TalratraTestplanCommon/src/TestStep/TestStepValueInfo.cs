/*
 * Builds a list of value descriptors for each step type by reflecting over that type's public
 * properties and their TestStepValueAttribute attributes. Each descriptor pairs the tagged value
 * property with the deviation and precision properties the attribute names, plus an optional
 * DisplayTypeInfo. Lists are built once per Type and kept in a static dictionary, so later calls
 * return the same list instance.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using Talratra.Testplan.Common.TestStep.Attributes;

namespace Talratra.Testplan.Common.TestStep
{
    public class TestStepValueInfo
    {
        /// <summary>
        /// This cache is shared by all callers; a Type's list is created on first request and never
        /// rebuilt or removed.
        /// </summary>
        private static Dictionary<Type, List<TestStepValueInfo>> _values = new Dictionary<Type, List<TestStepValueInfo>>();

        private TestStepValueInfo(Guid id, string displayName, PropertyInfo valueProperty, PropertyInfo deviationProperty, PropertyInfo precisionProperty, DisplayTypeInfo displayType)
        {
            this.Id = id;
            this.DisplayName = displayName;
            this.ValueProperty = valueProperty;
            this.DeviationProperty = deviationProperty;
            this.PrecisionProperty = precisionProperty;
            this.DisplayType = displayType;
        }

        public Guid Id { get; private set; }

        public string DisplayName { get; private set; }

        public PropertyInfo ValueProperty { get; private set; }

        public PropertyInfo DeviationProperty { get; private set; }

        public PropertyInfo PrecisionProperty { get; private set; }

        public DisplayTypeInfo DisplayType { get; private set; }

        public override string ToString()
        {
            return DisplayName;
        }

        public static List<TestStepValueInfo> GetValueListByType(Type type)
        {
            List<TestStepValueInfo> list;
            // A miss builds the list and stores it, so reflection runs once per Type and every
            // caller gets the cached instance.
            if(!_values.TryGetValue(type, out list))
            {
                list = InitValueList(type);
                _values.Add(type, list);
            }
            return list;
        }

        private static List<TestStepValueInfo> InitValueList(Type type)
        {
            List<TestStepValueInfo> list = new List<TestStepValueInfo>();

            var properties = type.GetProperties();
            foreach(var info in properties)
            {
                var attributes = info.GetCustomAttributes<TestStepValueAttribute>(true);
                if(attributes != null)
                {
                    // A property with several attributes yields several descriptors, all sharing
                    // the same ValueProperty.
                    foreach(var attribute in attributes)
                    {
                        // Looked up by name on the same type; Type.GetProperty returns null when
                        // no public property has that name, which leaves that descriptor property
                        // null.
                        var deviationProperty = type.GetProperty(attribute.DeviationProperty);
                        var precisionProperty = type.GetProperty(attribute.PrecisionProperty);
                        DisplayTypeInfo displayType = null;

                        if (attribute.DisplayType != null)
                        {
                            displayType = new DisplayTypeInfo(attribute.DisplayType);
                        }
                        list.Add(new TestStepValueInfo(attribute.Id, attribute.DisplayName, info, deviationProperty, precisionProperty, displayType));
                    }
                }
            }
            return list;
        }
    }
}
