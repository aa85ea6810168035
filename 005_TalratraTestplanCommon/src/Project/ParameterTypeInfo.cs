using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.Project
{
    /// <summary>
    /// Display names of the project parameter types, for the type combo box.
    /// </summary>
    public class ParameterTypeInfo
    {
        /// <summary>
        /// Built on the first read of Types and then shared by every caller.
        /// </summary>
        private static List<ParameterTypeInfo> _types;

        /// <summary>
        /// Private, so the only instances are the ones in the shared list.
        /// </summary>
        private ParameterTypeInfo(EnumParameterType type, string displayName)
        {
            ParameterType = type;
            DisplayName = displayName;
        }

        public EnumParameterType ParameterType { get; private set; }
        public string DisplayName { get; private set; }

        /// <summary>
        /// The combo box shows this text for each item.
        /// </summary>
        public override string ToString()
        {
            return DisplayName;
        }

        public static List<ParameterTypeInfo> Types
        {
            get
            {
                // The resource strings are read once here, so the names keep the culture that was
                // active at the first access.
                if (_types == null)
                {
                    _types = new List<ParameterTypeInfo>
                    {
                        new ParameterTypeInfo(EnumParameterType.Text, Properties.Resources.ParameterType_Text),
                        new ParameterTypeInfo(EnumParameterType.Integer, Properties.Resources.ParameterType_Integer),
                        new ParameterTypeInfo(EnumParameterType.Double, Properties.Resources.ParameterType_Double),
                        new ParameterTypeInfo(EnumParameterType.Date, Properties.Resources.ParameterType_Date),
                        new ParameterTypeInfo(EnumParameterType.Bool, Properties.Resources.ParameterType_Bool)
                    };
                }
                return _types;
            }
        }

        /// <summary>
        /// Searches the shared list. For example, Date gives the entry named by ParameterType_Date,
        /// and a type with no entry in the list gives null.
        /// </summary>
        public static ParameterTypeInfo GetByType(EnumParameterType type)
        {
            return Types.FirstOrDefault(t => t.ParameterType == type);
        }
    }
}
