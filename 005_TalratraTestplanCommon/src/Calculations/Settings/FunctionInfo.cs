/*
 * Provides a fixed catalogue of the operators and functions available to calculation formulas,
 * each with a display name and a placeholder text. GetList builds the 25 entries on its first call
 * and returns that same list object on every later call. Because the list is shared and mutable,
 * any change a caller makes to it is seen by all later callers.
 */
using System.Collections.Generic;

namespace Talratra.Testplan.Common.Calculations.Settings
{
    public class FunctionInfo
    {
        #region Private Fields
        /// <summary>
        /// Cache that GetList fills on its first call; it stays null until then.
        /// </summary>
        private static List<FunctionInfo> _functionInfos;
        #endregion

        #region Constructor
        /// <summary>
        /// Private, so the entries built in GetList are the only instances that exist.
        /// </summary>
        private FunctionInfo(string displayName, string placeholder)
        {
            DisplayName = displayName;
            Placeholder = placeholder;
        }
        #endregion

        #region Properties
        public string DisplayName { get; }
        /// <summary>
        /// Every entry in the catalogue uses the same string here as in DisplayName.
        /// </summary>
        public string Placeholder { get; }
        #endregion

        #region Methods

        /// <summary>
        /// Returns DisplayName, so list controls and string conversion show the entry's name.
        /// </summary>
        public override string ToString()
        {
            return DisplayName;
        }

        #endregion

        #region Static Functions
        public static List<FunctionInfo> GetList()
        {
            // Lazy build: the list is created only when the cache is still null, and is reused
            // afterwards.
            if (_functionInfos == null)
            {
                // The entries run in this order: logical operators, arithmetic, comparisons, math
                // functions, then if and the conversion and text helpers. Callers see them in this
                // order.
                _functionInfos = new List<FunctionInfo>
                                     {
                                         new FunctionInfo("Or", "Or"),
                                         new FunctionInfo("And", "And"),
                                         new FunctionInfo("Not", "Not"),
                                         new FunctionInfo("+", "+"),
                                         new FunctionInfo("-", "-"),
                                         new FunctionInfo("*", "*"),
                                         new FunctionInfo("/", "/"),
                                         new FunctionInfo("=", "="),
                                         new FunctionInfo("!=", "!="),
                                         new FunctionInfo("<", "<"),
                                         new FunctionInfo("<=", "<="),
                                         new FunctionInfo(">", ">"),
                                         new FunctionInfo(">=", ">="),
                                         new FunctionInfo("Abs", "Abs"),
                                         new FunctionInfo("Ceiling", "Ceiling"),
                                         new FunctionInfo("Floor", "Floor"),
                                         new FunctionInfo("Log", "Log"),
                                         new FunctionInfo("Log10", "Log10"),
                                         new FunctionInfo("Pow", "Pow"),
                                         new FunctionInfo("Round", "Round"),
                                         new FunctionInfo("if", "if"),
                                         new FunctionInfo("ConvertToDouble", "ConvertToDouble"),
                                         new FunctionInfo("GetDouble", "GetDouble"),
                                         new FunctionInfo("Replace", "Replace"),
                                         new FunctionInfo("CountDoubles", "CountDoubles")
                                     };
            }

            return _functionInfos;
        }

        #endregion
    }
}
