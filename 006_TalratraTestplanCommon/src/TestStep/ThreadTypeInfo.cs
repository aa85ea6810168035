using Talratra.Standards;
using Talratra.Testplan.Common.TestStep.Attributes;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// Thread classes offered for selection, taken from the standards calculator's thread list.
    /// </summary>
    public class ThreadTypeInfo
    {
        /// <summary>
        /// List of thread types
        /// </summary>
        private static List<ThreadTypeInfo> _typeList;

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="classId"></param>
        /// <param name="displayName"></param>
        private ThreadTypeInfo(string classId, string displayName)
        {
            this.ThreadClass = classId;
            this.DisplayName = displayName;
        }

        /// <summary>
        /// Gets the thread class id
        /// </summary>
        [DisplayType(EnumDisplayElementType.TypeProperty)]
        public string ThreadClass { get; private set; }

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
        /// Gets the list of possible thread types
        /// </summary>
        /// <returns></returns>
        [DisplayType(EnumDisplayElementType.ListFunction)]
        public static List<ThreadTypeInfo> GetList()
        {
            // Built once from the calculator's threads and cached; threads added to the calculator
            // later are not picked up.
            if (_typeList == null)
            {
                _typeList = new List<ThreadTypeInfo>();

                List<Thread> threads = Talratra.Standards.Calculator.GetThreads();

                var list = new List<string>();
                foreach (Thread thread in threads)
                {
                    // only one type for each class
                    if (!list.Contains(thread.ClassId.ToUpperInvariant()))
                    {
                        _typeList.Add(new ThreadTypeInfo(thread.ClassId, thread.ClassName.ToString()));
                        list.Add(thread.ClassId.ToUpperInvariant());
                    }
                }
            }
            return _typeList;
        }

        /// <summary>
        /// Gets a thread type with a thread class id
        /// </summary>
        /// <param name="classId"></param>
        /// <returns></returns>
        [DisplayType(EnumDisplayElementType.ConvertFunction)]
        public static ThreadTypeInfo GetByClass(string classId)
        {
            // Matching ignores case and trims the given id; a null classId throws, and an unknown
            // id returns null.
            return GetList().FirstOrDefault<ThreadTypeInfo>(t => string.Equals(t.ThreadClass, classId.Trim(), StringComparison.OrdinalIgnoreCase));
        }
    }
}
