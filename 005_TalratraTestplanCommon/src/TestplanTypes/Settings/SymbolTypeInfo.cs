/*
 * Provides a fixed catalogue of the seven symbol shapes, each pairing an EnumSymbolType with a
 * display name from the resources and a flag for arrow support; only Circle supports an arrow. The
 * constructor is private, so the instances in Symbols are the only ones, and GetByType looks them
 * up.
 */
using Talratra.Testplan.Common.Properties;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.TestplanTypes.Settings
{
    public class SymbolTypeInfo
    {
        private static List<SymbolTypeInfo> _symbols;

        public string DisplayName { get; private set; }
        public EnumSymbolType SymbolType { get; private set; }
        public bool HasArrow { get; private set; }

        private SymbolTypeInfo(string displayName, EnumSymbolType type, bool hasArrow)
        {
            DisplayName = displayName;
            SymbolType = type;
            HasArrow = hasArrow;
        }

        public override string ToString()
        {
            return DisplayName;
        }

        public static SymbolTypeInfo GetByType(EnumSymbolType type)
        {
            // Returns null for a value that is not in the catalogue, such as an unknown number
            // cast from a settings file.
            return Symbols.FirstOrDefault(s => s.SymbolType == type);
        }

        public static List<SymbolTypeInfo> Symbols
        {
            get
            {
                // The list is built on first access, and the display names are read from the
                // resources at that time.
                if (_symbols == null)
                {
                    _symbols = new List<SymbolTypeInfo>();
                    _symbols.Add(new SymbolTypeInfo(Resources.SymbolType_Circle, EnumSymbolType.Circle, true));
                    _symbols.Add(new SymbolTypeInfo(Resources.SymbolType_Triangle, EnumSymbolType.Triangle, false));
                    _symbols.Add(new SymbolTypeInfo(Resources.SymbolType_Square, EnumSymbolType.Square, false));
                    _symbols.Add(new SymbolTypeInfo(Resources.SymbolType_Pentagon, EnumSymbolType.Pentagon, false));
                    _symbols.Add(new SymbolTypeInfo(Resources.SymbolType_Hexagon, EnumSymbolType.Hexgon, false));
                    _symbols.Add(new SymbolTypeInfo(Resources.SymbolType_Heptagon, EnumSymbolType.Heptagon, false));
                    _symbols.Add(new SymbolTypeInfo(Resources.SymbolType_Octagon, EnumSymbolType.Octagon, false));
                }
                return _symbols;
            }
        }
    }
}
