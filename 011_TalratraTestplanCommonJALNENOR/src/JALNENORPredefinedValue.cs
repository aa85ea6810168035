using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Resources;
using Talratra.Testplan.Common.JALNENOR.Properties;

namespace Talratra.Testplan.Common.JALNENOR
{
    /// <summary>
    /// One of the fixed values of a JALNENOR field (resource Kxxxx_n); the file holds its Id.
    /// </summary>
    public class JALNENORPredefinedValue
    {
        private readonly string _text;

        private JALNENORPredefinedValue(int id, string text)
        {
            Id = id;
            _text = text;
        }

        public int Id { get; }

        public override string ToString() => Id + " - " + _text;

        /// <summary>
        /// The values of one field, by Id, from the resources named after the field key.
        /// </summary>
        internal static List<JALNENORPredefinedValue> GetValues(string key)
        {
            ResourceSet resources = Resources.ResourceManager.GetResourceSet(CultureInfo.InvariantCulture, true, true);
            return resources.Cast<System.Collections.DictionaryEntry>()
                .Where(e => ((string)e.Key).StartsWith(key + "_"))
                .Select(e => new JALNENORPredefinedValue(int.Parse(((string)e.Key).Substring(key.Length + 1)), Resources.ResourceManager.GetString((string)e.Key, Resources.Culture)))
                .OrderBy(v => v.Id)
                .ToList();
        }
    }
}
