using System;
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.TestStep.Attributes;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// Fixed list of choices for whether a thread runs to full depth, with localised names for
    /// display.
    /// </summary>
    public class ThreadFullDepthTypeInfo
    {
        /// <summary>
        /// List of thread full depth types
        /// </summary>
        private static List<ThreadFullDepthTypeInfo> _typeList;

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="type"></param>
        /// <param name="displayName"></param>
        private ThreadFullDepthTypeInfo(EnumThreadFullDepthType type, string displayName)
        {
            this.FullDepthType = type;
            this.DisplayName = displayName;
        }

        /// <summary>
        /// Gets the thread full depth type
        /// </summary>
        [DisplayType(EnumDisplayElementType.TypeProperty)]
        public EnumThreadFullDepthType FullDepthType { get; private set; }

        /// <summary>
        /// Gets the display name
        /// </summary>
        public string DisplayName { get; private set; }

        /// <summary>
        /// Convert to string
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            return this.DisplayName;
        }

        /// <summary>
        /// Gets the list of possible thread full depth types
        /// </summary>
        /// <returns></returns>
        [DisplayType(EnumDisplayElementType.ListFunction)]
        public static List<ThreadFullDepthTypeInfo> GetList()
        {
            // Built once on first use without a lock, and shared by all callers.
            if (_typeList == null)
            {
                _typeList = new List<ThreadFullDepthTypeInfo>();
                // Order here is the order shown in selection lists.
                _typeList.Add(new ThreadFullDepthTypeInfo(EnumThreadFullDepthType.No, Resources.ThreadFullDepth_No));
                _typeList.Add(new ThreadFullDepthTypeInfo(EnumThreadFullDepthType.Yes, Resources.ThreadFullDepth_Yes));
            }
            return _typeList;
        }

        /// <summary>
        /// Gets a thread full depth type by a enum value
        /// </summary>
        /// <param name="type"></param>
        /// <returns></returns>
        [DisplayType(EnumDisplayElementType.ConvertFunction)]
        public static ThreadFullDepthTypeInfo GetByType(EnumThreadFullDepthType type)
        {
            // Returns null for a value that has no entry.
            return GetList().FirstOrDefault<ThreadFullDepthTypeInfo>(t => t.FullDepthType == type);
        }
    }
}
