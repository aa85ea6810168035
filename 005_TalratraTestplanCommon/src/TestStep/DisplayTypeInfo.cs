using Talratra.Testplan.Common.TestStep.Attributes;
using System;
using System.Reflection;
using System.Linq;
using System.Collections;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// Creation of the display type information from a class, where attributes of type DisplayTypeAttribute are used
    /// </summary>
    public class DisplayTypeInfo
    {
        private MethodInfo _listMethod;
        private MethodInfo _convertMethod;
        private PropertyInfo _typeProperty;

        /// <summary>
        /// Initializes a new instance of type DisplayTypeInfo
        /// </summary>
        /// <param name="type">Class for display type information</param>
        public DisplayTypeInfo(Type type)
        {
            // Loop through all methods and search for attribute of type DisplayTypeAttribute
            foreach (var method in type.GetMethods())
            {
                // Inherited DisplayTypeAttribute markers count too, and only the first one on a
                // member is read.
                var attributes = method.GetCustomAttributes<DisplayTypeAttribute>(true);
                if (attributes != null)
                {
                    DisplayTypeAttribute attr = attributes.FirstOrDefault();
                    if (attr != null)
                    {
                        // If several methods carry the same element type, the last one found wins.
                        // Type properties are ignored here.
                        switch (attr.ElementType)
                        { 
                            case EnumDisplayElementType.ListFunction:
                                _listMethod = method;
                                break;
                            case EnumDisplayElementType.ConvertFunction:
                                _convertMethod = method;
                                break;
                            default:
                                break;
                        }
                    }
                }
            }

            // Loop through all properties and search for attribute of type DisplayTypeAttribute
            foreach (var property in type.GetProperties())
            {
                var attributes = property.GetCustomAttributes<DisplayTypeAttribute>(true);
                if (attributes != null)
                {
                    DisplayTypeAttribute attr = attributes.FirstOrDefault();
                    if (attr != null)
                    {
                        // Any property with the attribute becomes the type property, whatever
                        // element type it declares, and the last one found wins.
                        _typeProperty = property;
                    }
                }
            }

            if (_listMethod != null)
            {
                // The list method is invoked as static with no arguments. A result that is not an
                // IList leaves Values null.
                this.Values = _listMethod.Invoke(null, null) as IList;                              
            }
        }

        /// <summary>
        /// Gets the list of display type values
        /// </summary>
        public IList Values { get; private set; }

        /// <summary>
        /// Gets the value for an type index
        /// </summary>
        /// <param name="type">Type index</param>
        /// <returns>Display type value</returns>
        public object GetValueByType(object type)
        {
            // The convert method is also invoked as static, with the given type index as its only
            // argument.
            return _convertMethod.Invoke(null, new object[] { type });
        }

        /// <summary>
        /// Gets the type index for an value
        /// </summary>
        /// <param name="value">Display type value</param>
        /// <returns>Type index</returns>
        public object GetTypeIndex(object value)
        {
            // Reads the type index from the display value through the marked property.
            return _typeProperty.GetValue(value, null);
        }
    }
}
