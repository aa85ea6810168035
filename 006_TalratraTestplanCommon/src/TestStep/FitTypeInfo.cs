/*
 * Maps each of the three fit types to a fixed English display name for listing and lookup. The
 * List property builds the entries on its first read and caches them in a static field. GetByType
 * searches that cached list.
 */
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.TestStep
{
    public class FitTypeInfo
    {
        private static List<FitTypeInfo> _types;

        private FitTypeInfo(EnumFitType type, string displayName)
        {
            FitType     = type;
            DisplayName = displayName;
        }

        public EnumFitType FitType { get; private set; }

        public string DisplayName { get; private set; }

        public override string ToString()
        {
            return DisplayName;
        }

        public static List<FitTypeInfo> List
        {
            get 
            {
                if(_types == null)
                {
                    _types = new List<FitTypeInfo>();
                    _types.Add(new FitTypeInfo(EnumFitType.Close, "Close"));
                    _types.Add(new FitTypeInfo(EnumFitType.Normal, "Normal"));
                    _types.Add(new FitTypeInfo(EnumFitType.Loose, "Loose"));
                }
                return _types;                
            }
        }

        public static FitTypeInfo GetByType(EnumFitType type)
        {            
            // Returns null when the value matches none of Close, Normal or Loose.
            return List.FirstOrDefault(t => t.FitType == type);
        }
    }
}
