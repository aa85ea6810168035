/*
 * Pairs each EnumResultType value with a display text taken from the project resources. The List
 * property builds the three pairs once and returns the same list afterwards. GetByType looks an
 * entry up in that list, so both members depend on the same cached data.
 */
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.Calculations.Settings
{
    public class ResultTypeInfo
    {
        #region Private Fields
        /// <summary>
        /// Cache for the List property; it stays null until the first read.
        /// </summary>
        private static List<ResultTypeInfo> _resultTypeInfos;
        #endregion

        #region Constructor

        /// <summary>
        /// Private, so only the three entries built by List exist.
        /// </summary>
        private ResultTypeInfo(EnumResultType resultType, string displayText)
        {
            ResultType = resultType;
            DisplayText = displayText;
        }
        #endregion

        #region Properties

        public EnumResultType ResultType { get; }

        public string DisplayText { get; }

        #endregion

        #region Methods

        public override string ToString()
        {
            return DisplayText;
        }

        #endregion

        #region Static Properties

        public static List<ResultTypeInfo> List
        {
            get
            {
                // Lazy build: created on the first read and reused on every later read.
                if (_resultTypeInfos == null)
                {
                    // The order here is Float, Integer, Text. This differs from the enum's
                    // declaration order, and it is the order callers iterate.
                    _resultTypeInfos = new List<ResultTypeInfo>
                                           {
                                               new ResultTypeInfo(EnumResultType.Float, Properties.Resources.ResultType_Float),
                                               new ResultTypeInfo(EnumResultType.Integer, Properties.Resources.ResultType_Integer),
                                               new ResultTypeInfo(EnumResultType.Text, Properties.Resources.ResultType_Text)
                                           };
                }

                return _resultTypeInfos;
            }
        }

        #endregion

        #region Static Functions

        public static ResultTypeInfo GetByType(EnumResultType resultType)
        {
            // Linear search over the three entries. A value outside the enum, such as
            // (EnumResultType)5, matches nothing and returns null.
            return List.FirstOrDefault(t => t.ResultType == resultType);
        }

        #endregion
    }
}
