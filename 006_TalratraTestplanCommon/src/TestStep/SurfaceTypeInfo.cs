/*
 * Lists the three surface types, each with a localized display name and a symbol, and converts a
 * surface type back to its entry. GetList builds the entries once, taking each symbol from
 * SymbolInfo.GetByType, and caches them in a static field. GetByType searches the cached list, so
 * every lookup returns one of those shared instances.
 */
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.TestStep.Attributes;
using Talratra.Testplan.Common.Symbols;

namespace Talratra.Testplan.Common.TestStep
{
    public class SurfaceTypeInfo : IEnumTypeInfo
    {
        /// <summary>
        /// Null until GetList first runs. After that it is reused without being rebuilt.
        /// </summary>
        private static List<SurfaceTypeInfo> _typeList;

        private SurfaceTypeInfo(EnumSurfaceType type, string displayName, SymbolInfo symbol)
        {
            Id          = (int)type;
            SurfaceType = type;
            DisplayName = displayName;
            Symbol      = symbol;
        }

        public int Id { get; private set; }

        public EnumSurfaceType SurfaceType { get; private set; }

        public string DisplayName { get; private set; }

        public SymbolInfo Symbol { get; private set; }

        public override string ToString()
        {
            return DisplayName;
        }

        public static List<SurfaceTypeInfo> GetList()
        {
            if (_typeList == null)
            {
                // The symbols are looked up only on this first build and then stay attached to
                // their entries.
                _typeList = new List<SurfaceTypeInfo>();
                _typeList.Add(new SurfaceTypeInfo(EnumSurfaceType.Default, Properties.Resources.SurfaceType_Default, SymbolInfo.GetByType(EnumSymbolType.SurfaceDefault)));
                _typeList.Add(new SurfaceTypeInfo(EnumSurfaceType.MachiningRequired, Properties.Resources.SurfaceType_MachiningRequired, SymbolInfo.GetByType(EnumSymbolType.SurfaceMaterialRemovalRequired)));
                _typeList.Add(new SurfaceTypeInfo(EnumSurfaceType.MaterialRemovalProhibited, Properties.Resources.SurfaceType_MaterialRemovalProhibited, SymbolInfo.GetByType(EnumSymbolType.SurfaceMaterialRemovalNotAllowed)));
            }
            return _typeList;
        }

        public static SurfaceTypeInfo GetByType(EnumSurfaceType type)
        {
            // Returns null when no entry has the given type.
            return GetList().FirstOrDefault(t => t.SurfaceType == type);
        }
    }
}
