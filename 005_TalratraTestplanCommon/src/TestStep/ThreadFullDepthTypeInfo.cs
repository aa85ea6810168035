using System;
using System.Collections.Generic;
using EnumTestStepType=Talratra.Testplan.Common.TestStep.EnumTestStepType;
using Resources=Talratra.Testplan.Common.Properties.Resources;
using Talratra.Standards;
using Talratra.Testplan.Common.TestStep;
using System.Linq;
using Talratra.Testplan.Common.TestStep.Attributes;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// Display information for thread full depth type
    /// </summary>
    public class ThreadFullDepthTypeInfo
    {
        /// <summary>
        /// Cached list shared by all callers. Items cannot be created from outside the class.
        /// </summary>
        private static List<ThreadFullDepthTypeInfo> _typeList;

        /// <summary>
        /// Initializes a new instance of type ThreadFullDepthTypeInfo
        /// </summary>
        /// <param name="type">Type</param>
        /// <param name="displayName">Display Name</param>
        private ThreadFullDepthTypeInfo(EnumThreadFullDepthType type, string displayName)
        {
            this.FullDepthType = type;
            this.DisplayName = displayName;
        }

        /// <summary>
        /// Gets the full depth type
        /// </summary>
        [DisplayType(EnumDisplayElementType.TypeProperty)]
        public EnumThreadFullDepthType FullDepthType { get; private set; }

        /// <summary>
        /// Gets the display name
        /// </summary>
        public string DisplayName { get; private set; }

        /// <summary>
        /// Creates a list of all full depth types
        /// </summary>
        /// <returns></returns>
        [DisplayType(EnumDisplayElementType.ListFunction)]
        public static List<ThreadFullDepthTypeInfo> GetList()
        {
            if (ThreadFullDepthTypeInfo._typeList == null)
            {
                // Filled once. Later changes to the resource culture do not refresh the display
                // names.
                ThreadFullDepthTypeInfo._typeList = new List<ThreadFullDepthTypeInfo>();
                ThreadFullDepthTypeInfo._typeList.Add(new ThreadFullDepthTypeInfo(EnumThreadFullDepthType.No, Resources.ThreadFullDepth_No));
                ThreadFullDepthTypeInfo._typeList.Add(new ThreadFullDepthTypeInfo(EnumThreadFullDepthType.Yes, Resources.ThreadFullDepth_Yes));
            }

            return ThreadFullDepthTypeInfo._typeList;
        }

        /// <summary>
        /// Gets the thread full depth type info by type
        /// </summary>
        /// <param name="type">Type</param>
        /// <returns>ThreadFullDepthTypeInfo</returns>
        [DisplayType(EnumDisplayElementType.ConvertFunction)]
        public static ThreadFullDepthTypeInfo GetByType(EnumThreadFullDepthType type)
        {
            return ThreadFullDepthTypeInfo.GetList().FirstOrDefault(t => t.FullDepthType == type);
        }


        /// <summary>
        /// String representation of the thread full depth type (display name)
        /// </summary>
        public override string ToString()
        {
            return this.DisplayName;
        }
    }
}
