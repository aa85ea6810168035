/*
 * Uses reflection to find, on a given type, the static list and convert methods and the property
 * tagged with DisplayTypeAttribute, and reads the list once at construction. GetValueByType and
 * GetTypeIndex then call the members found.
 */
using System;
using System.Collections;
using System.Linq;
using System.Reflection;
using Talratra.Testplan.Common.TestStep.Attributes;

namespace Talratra.Testplan.Common.TestStep
{
    public class DisplayTypeInfo
    {
        private MethodInfo _listMethod;
        private MethodInfo _convertMethod;
        private PropertyInfo _typeProperty;

        public DisplayTypeInfo(Type type)
        {
            // Public methods, inherited ones included, are scanned; if several carry the same
            // element type, the last one enumerated is kept.
            foreach (var method in type.GetMethods())
            {
                var displayTypeAttributes = method.GetCustomAttributes<DisplayTypeAttribute>(true);
                var displayTypeAttribute = displayTypeAttributes?.FirstOrDefault();

                if (displayTypeAttribute != null)
                {
                    switch (displayTypeAttribute.ElementType)
                    {
                        case EnumDisplayElementType.ListFunction:
                            _listMethod = method;
                            break;

                        case EnumDisplayElementType.ConvertFunction:
                            _convertMethod = method;
                            break;
                    }
                }
            }

            foreach (var property in type.GetProperties())
            {
                var displayTypeAttributes = property.GetCustomAttributes<DisplayTypeAttribute>(true);

                if (displayTypeAttributes?.FirstOrDefault() != null)
                {
                    _typeProperty = property;
                }
            }

            // read out typelist
            if (_listMethod != null)
            {
                // Invoked as static with no arguments; a result that is not an IList leaves Values
                // null.
                Values = _listMethod.Invoke(null, null) as IList;
            }
        }

        public IList Values { get; private set; }

        public object GetValueByType(object type)
        {
            // Requires a tagged convert method taking one argument; it is called statically with
            // type.
            return _convertMethod.Invoke(null, new[] { type });
        }

        public object GetTypeIndex(object value)
        {
            // Reads the tagged property from the given instance; the type needs such a property.
            return _typeProperty.GetValue(value, null);
        }
    }
}
