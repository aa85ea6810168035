using System;
using System.Collections.Generic;
using System.Linq;
using Talratra.Standards;
using Talratra.Testplan.Common.TestStep.Attributes;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// Display information for thread class
    /// </summary>
    public class ThreadTypeInfo
    {
        private static List<ThreadTypeInfo> _typeList;

        /// <summary>
        /// Initializes a new instance of type ThreadTypeInfo
        /// </summary>
        /// <param name="classId">Class Id</param>
        /// <param name="displayName">Display Name</param>
        private ThreadTypeInfo(string classId, string displayName)
        {
            this.ThreadClass = classId;
            this.DisplayName = displayName;
        }

        /// <summary>
        /// Gets the class id
        /// </summary>
        [DisplayType(EnumDisplayElementType.TypeProperty)]
        public string ThreadClass { get; private set; }

        /// <summary>
        /// Gets the display name
        /// </summary>
        public string DisplayName { get; private set; }

        /// <summary>
        /// Creates a list of all threads
        /// </summary>
        /// <returns></returns>
        [DisplayType(EnumDisplayElementType.ListFunction)]
        public static List<ThreadTypeInfo> GetList()
        {
            // Built lazily, once, from all threads known to the calculator.
            if (ThreadTypeInfo._typeList == null)
            {
                ThreadTypeInfo._typeList = new List<ThreadTypeInfo>();
                List<string> classIds = new List<string>();
                foreach (Thread thread in Calculator.GetThreads())
                {
                    // One entry per class id, compared case-insensitively. The first thread's
                    // spelling and class name are kept.
                    if (!classIds.Contains(thread.ClassId.ToUpperInvariant()))
                    {
                        ThreadTypeInfo._typeList.Add(new ThreadTypeInfo(thread.ClassId, thread.ClassName.ToString()));
                        classIds.Add(thread.ClassId.ToUpperInvariant());
                    }
                }
            }

            return ThreadTypeInfo._typeList;
        }

        /// <summary>
        /// Gets the thread info by class id
        /// </summary>
        /// <param name="classId">Thread class id</param>
        /// <returns></returns>
        [DisplayType(EnumDisplayElementType.ConvertFunction)]
        public static ThreadTypeInfo GetByClass(string classId)
        {
            // The given id is trimmed and compared ignoring case. A null classId throws.
            return ThreadTypeInfo.GetList().FirstOrDefault(t => String.Equals(t.ThreadClass, classId.Trim(), StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>
        /// String representation of the thread
        /// </summary>
        public override string ToString()
        {
            return this.DisplayName;
        }
    }
}
