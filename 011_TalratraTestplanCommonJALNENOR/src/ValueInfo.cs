using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Talratra.Testplan.Common.JALNENOR.Properties;

namespace Talratra.Testplan.Common.JALNENOR
{
    /// <summary>
    /// A JALNENOR field that export values and project parameters are mapped to: a property named after
    /// its key (Kxxxx) on JALNENORDocument or JALNENORCharacteristic. The lists hold one instance per field.
    /// </summary>
    public class ValueInfo
    {
        public static List<ValueInfo> CharacteristicValues { get; } = GetValues(typeof(JALNENORCharacteristic));

        public static List<ValueInfo> DocumentValues { get; } = GetValues(typeof(JALNENORDocument));

        private ValueInfo(PropertyInfo property)
        {
            Property = property;
            PredefinedValues = property.PropertyType == typeof(JALNENORPredefinedValue) ? JALNENORPredefinedValue.GetValues(Key) : new List<JALNENORPredefinedValue>();
        }

        public string Key => Property.Name;

        public PropertyInfo Property { get; }

        public bool HasPredefindedValues => PredefinedValues.Count > 0;

        public List<JALNENORPredefinedValue> PredefinedValues { get; }

        /// <summary>
        /// Name of the field (the resource named after the key), or null where the resources hold none.
        /// </summary>
        internal string Description => Resources.ResourceManager.GetString(Key, Resources.Culture);

        public override string ToString() => Description == null ? Key : Key + " - " + Description;

        private static List<ValueInfo> GetValues(System.Type type) =>
            type.GetProperties().Where(p => p.Name.StartsWith("K")).OrderBy(p => p.Name).Select(p => new ValueInfo(p)).ToList();
    }
}
