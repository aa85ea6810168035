using Talratra.Testplan.Common.CommonTolerances.Settings;

namespace Talratra.Testplan.Common.TestplanTypes
{
    /// <summary>
    /// A test plan type: its own project per drawing, its layer, its stamp symbol and optionally
    /// a common tolerance class that is added to each export.
    /// </summary>
    public class TestplanType
    {
        public string Key { get; set; } = "";

        /// <summary>
        /// An empty or null Key yields "", not a lone "_". Key "AB" gives "AB_".
        /// </summary>
        public string FullKey
        {
            get
            {
                if (string.IsNullOrEmpty(Key)) return "";
                return Key + "_";
            }
        }

        public string DisplayName { get; set; }
        public string Layer { get; set; }
        public SymbolDefinition SymbolDefinition { get; set; }
        public bool AddToleranceClass { get; set; }
        public ClassDefinition DefaultToleranceClass { get; set; }

        /// <summary>
        /// The clone shares the symbol and the tolerance class with this type.
        /// </summary>
        public TestplanType Clone()
        {
            return (TestplanType)MemberwiseClone();
        }

        public override string ToString()
        {
            return DisplayName;
        }
    }
}
