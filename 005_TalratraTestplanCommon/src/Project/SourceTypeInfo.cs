/*
 * Keeps one shared list of source types, each an integer key with a display name. The list is
 * built on first read with two entries keyed -1 and -2, named from resources. Further types can be
 * appended but never removed.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.Project
{
    /// <summary>
    /// Source Type Information?!
    /// </summary>
    public class SourceTypeInfo
    {
        /// <summary>
        /// Null until Types is first read.
        /// </summary>
        private static List<SourceTypeInfo> _types;

        private SourceTypeInfo(int key, string displayName)
        {
            Key = key;
            DisplayName = displayName;
        }

        /// <summary>
        /// Key?
        /// </summary>
        public int Key { get; private set; }

        /// <summary>
        /// DisplayName?
        /// </summary>
        public string DisplayName { get; private set; }

        /// <summary>
        /// ToString?!
        /// </summary>
        public override string ToString()
        {
            return DisplayName;
        }


        /// <summary>
        /// SourceTypes?!
        /// </summary>
        public static List<SourceTypeInfo> Types
        {
            get
            {
                if (_types == null)
                {
                    _types = new List<SourceTypeInfo>();
                    _types.Add(new SourceTypeInfo(-1, Properties.Resources.SourceType_Editor));
                    _types.Add(new SourceTypeInfo(-2, Properties.Resources.SourceType_Manual));
                }

                return _types;
            }
        }

        /// <summary>
        /// GetByKey?!
        /// </summary>
        /// <param name="key">Key?!</param>
        /// <returns>SourceTypeInfo?!</returns>
        public static SourceTypeInfo GetByKey(int key)
        {
            // Linear search that returns null when no entry has the key, e.g. GetByKey(5) before
            // AddSourceType(5, ...).
            return Types.FirstOrDefault(t => t.Key == key);
        }

        /// <summary>
        /// AddSourcetype?!
        /// </summary>
        /// <param name="key">Key?!</param>
        /// <param name="displayName">DisplayName?!</param>
        /// <returns>SourceTypeInfo?!</returns>
        public static SourceTypeInfo AddSourceType(int key, string displayName)
        {
            // GetByKey reads Types, so _types is built before the Add below; a first-ever call
            // would otherwise meet a null list.
            var result = GetByKey(key);
            // An existing key wins: AddSourceType(-1, "X") returns the built-in -1 entry and
            // ignores "X".
            if (result != null)
                return result;

            result = new SourceTypeInfo(key, displayName);
            _types.Add(result);
            return result;
        }
    }
}
