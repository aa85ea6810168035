/*
 * Lists the surface directions for selection and lookup, pairing each with a localized display
 * name and a symbol. GetList builds the eight entries on its first call, taking each symbol from
 * SymbolInfo.GetByType, and caches them in a static field. GetByType scans that list, so every
 * lookup returns one of the shared instances. ToString gives the display name, while Symbol
 * carries the graphic that belongs to the direction.
 */
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.Symbols;

namespace Talratra.Testplan.Common.TestStep
{
    public class SurfaceDirectionInfo : IEnumTypeInfo
    {
        /// <summary>
        /// Null until the first GetList call fills it with eight entries, in the order they are
        /// added below. Each later call returns this same list.
        /// </summary>
        private static List<SurfaceDirectionInfo> _list;

        private SurfaceDirectionInfo(EnumSurfaceDirection type, string displayName, SymbolInfo symbol)
        {
            // Id is the enum value cast to int.
            Id               = (int)type;
            SurfaceDirection = type;
            DisplayName      = displayName;
            Symbol           = symbol;
        }

        public int Id { get; private set; }

        public EnumSurfaceDirection SurfaceDirection { get; private set; }

        public string DisplayName { get; private set; }

        public SymbolInfo Symbol { get; private set; }

        public override string ToString()
        {
            return DisplayName;
        }

        public static List<SurfaceDirectionInfo> GetList()
        {
            if (_list == null)
            {
                _list = new List<SurfaceDirectionInfo>();
                // SymbolInfo.GetByType is called only during this first build, so each entry keeps
                // the symbol object it got here for as long as the list lives. Undefined is paired
                // with the space symbol rather than left without one.
                _list.Add(new SurfaceDirectionInfo(EnumSurfaceDirection.Undefined, Properties.Resources.SurfaceDirection_Undefined, SymbolInfo.GetByType(EnumSymbolType.Space)));
                _list.Add(new SurfaceDirectionInfo(EnumSurfaceDirection.Centric, Properties.Resources.SurfaceDirection_Centric, SymbolInfo.GetByType(EnumSymbolType.SurfaceCircular)));
                _list.Add(new SurfaceDirectionInfo(EnumSurfaceDirection.Crossed, Properties.Resources.SurfaceDirection_Crossed, SymbolInfo.GetByType(EnumSymbolType.SurfaceCrossHatch)));
                _list.Add(new SurfaceDirectionInfo(EnumSurfaceDirection.MultipleDirection, Properties.Resources.SurfaceDirection_MultipleDirection, SymbolInfo.GetByType(EnumSymbolType.SurfaceMultiDirectional)));
                _list.Add(new SurfaceDirectionInfo(EnumSurfaceDirection.Parallel, Properties.Resources.SurfaceDirection_Parallel, SymbolInfo.GetByType(EnumSymbolType.SurfaceParallel)));
                _list.Add(new SurfaceDirectionInfo(EnumSurfaceDirection.Radial, Properties.Resources.SurfaceDirection_Radial, SymbolInfo.GetByType(EnumSymbolType.SurfaceRadial)));
                // The two enums use different names here: Rectangular takes the perpendicular
                // symbol, and on the next line Undirected takes the particulate symbol.
                _list.Add(new SurfaceDirectionInfo(EnumSurfaceDirection.Rectangular, Properties.Resources.SurfaceDirection_Rectangular, SymbolInfo.GetByType(EnumSymbolType.SurfacePerpendicular)));
                _list.Add(new SurfaceDirectionInfo(EnumSurfaceDirection.Undirected, Properties.Resources.SurfaceDirection_Undirected, SymbolInfo.GetByType(EnumSymbolType.SurfaceParticulate)));
            }
            return _list;
        }

        public static SurfaceDirectionInfo GetByType(EnumSurfaceDirection type)
        {
            // Returns null for a direction that has no entry in the list.
            return GetList().FirstOrDefault(t => t.SurfaceDirection == type);
        }
    }
}
