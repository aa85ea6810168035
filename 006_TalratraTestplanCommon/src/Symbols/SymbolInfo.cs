/*
 * Keeps a fixed catalog of symbol entries and builds framed preview strings from them. Each entry
 * pairs a symbol type and class with an integer code, a placeholder made of that code padded to
 * four digits inside braces, and the string the code converts to. GetList builds the catalog once
 * and caches it in a static field, and GetByType and GetByClass search that cached list.
 * GetGtolPreviewString puts together a bordered row of cells and calls ParseValue to turn each
 * cell's text into display characters.
 */
namespace Talratra.Testplan.Common.Symbols
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Text;

    public class SymbolInfo
    {

        /// <summary>
        /// Stays null until the first GetList call fills it; every later call returns this same
        /// list instance, so changes made through a returned list affect all later lookups.
        /// </summary>
        private static List<SymbolInfo> _symbolList;

        #region ctor

        /// <summary>
        /// Private, so entries can only be created inside GetList; ParseValue replaces text only
        /// where the input contains this exact placeholder string.
        /// </summary>
        private SymbolInfo(
            EnumSymbolType type,
            EnumSymbolClass symbolClass,
            int code,
            string placeholder)
        {
            this.SymbolType = type;
            this.SymbolClass = symbolClass;
            this.Code = code;
            this.Placeholder = placeholder;
        }

        #endregion

        #region Properties

        public EnumSymbolType SymbolType { get; private set; }
        public EnumSymbolClass SymbolClass { get; private set; }
        public int Code { get; private set; }
        public string Placeholder { get; private set; }
        /// <summary>
        /// Computed on each read by treating Code as a UTF-32 code point; every code in the catalog
        /// is below 0x10000, so each Value is a single char.
        /// </summary>
        public string Value { get { return Char.ConvertFromUtf32(Code); } }

        #endregion

        #region Public methods

        /// <summary>
        /// The catalog is filled only on the first call, in the order written below, and that order
        /// sets which entry GetByType finds first and the order of GetByClass results.
        /// </summary>
        public static List<SymbolInfo> GetList()
        {
            if (_symbolList == null)
            {
                _symbolList = new List<SymbolInfo>();
                // GeometricToleranceStandard 
                _symbolList.Add(new SymbolInfo(EnumSymbolType.Position, EnumSymbolClass.GeometricToleranceStandard, 191, "{0191}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.Straightness, EnumSymbolClass.GeometricToleranceStandard, 182, "{0182}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.Flatness, EnumSymbolClass.GeometricToleranceStandard, 184, "{0184}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.Roundness, EnumSymbolClass.GeometricToleranceStandard, 180, "{0180}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.Cylendricity, EnumSymbolClass.GeometricToleranceStandard, 179, "{0179}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.ProfileOfALine, EnumSymbolClass.GeometricToleranceStandard, 185, "{0185}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.ProfileOfASurface, EnumSymbolClass.GeometricToleranceStandard, 186, "{0186}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.Angularity, EnumSymbolClass.GeometricToleranceStandard, 178, "{0178}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.Perpendiularity, EnumSymbolClass.GeometricToleranceStandard, 188, "{0188}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.Parallelism, EnumSymbolClass.GeometricToleranceStandard, 183, "{0183}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.Concentricity, EnumSymbolClass.GeometricToleranceStandard, 181, "{0181}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.Runout, EnumSymbolClass.GeometricToleranceStandard, 189, "{0189}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.Symmetry, EnumSymbolClass.GeometricToleranceStandard, 187, "{0187}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.TotalRunOut, EnumSymbolClass.GeometricToleranceStandard, 190, "{0190}"));
                // Border
                _symbolList.Add(new SymbolInfo(EnumSymbolType.BorderStart, EnumSymbolClass.Border, 123, "{0123}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.BorderEnd, EnumSymbolClass.Border, 125, "{0125}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.VerticalConnector, EnumSymbolClass.Border, 124, "{0124}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.BorderTopBottom, EnumSymbolClass.Border, 126, "{0126}"));
 
                // Surface Texture
                _symbolList.Add(new SymbolInfo(EnumSymbolType.SurfaceParticulate, EnumSymbolClass.Surface, 268, "{0268}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.SurfaceCircular, EnumSymbolClass.Surface, 269, "{0269}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.SurfaceMultiDirectional, EnumSymbolClass.Surface, 270, "{0270}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.SurfaceRadial, EnumSymbolClass.Surface, 271, "{0271}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.SurfaceCrossHatch, EnumSymbolClass.Surface, 272, "{0272}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.SurfacePerpendicular, EnumSymbolClass.Surface, 273, "{0273}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.SurfaceParallel, EnumSymbolClass.Surface, 274, "{0274}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.SurfaceMaterialRemovalRequired, EnumSymbolClass.Surface, 277, "{0277}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.SurfaceMaterialRemovalNotAllowed, EnumSymbolClass.Surface, 278, "{0278}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.SurfaceDefault, EnumSymbolClass.Surface, 279, "{0279}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.SurfaceRight, EnumSymbolClass.Surface, 280, "{0280}"));
                _symbolList.Add(new SymbolInfo(EnumSymbolType.SurfaceTop, EnumSymbolClass.Surface, 282, "{0282}")); 

                // Other
                _symbolList.Add(new SymbolInfo(EnumSymbolType.Space, EnumSymbolClass.Other, 32, "{0032}"));
            }
            return _symbolList;
        }

        public static SymbolInfo GetByType(EnumSymbolType type) {
            // Linear search of the cached list that returns the first entry with the given type,
            // or null when none matches.
            return GetList().FirstOrDefault(s => s.SymbolType == type);
        }

        public static List<SymbolInfo> GetByClass(EnumSymbolClass symbolClass)
        {
            // Builds a new list on every call in catalog order, so callers can change the result
            // without touching the cache; a class with no entries gives an empty list.
            return GetList().Where(s => s.SymbolClass == symbolClass).ToList();
        }

        /// <summary>
        /// The symbol cell is always written, but each tolerance or datum is written, after a
        /// VerticalConnector, only when it is non-null and non-empty, so skipped fields leave no
        /// empty cell. Example: symbol "{0191}", tolerance1 "0.1" and the rest empty give
        /// BorderStart, the code-191 char, spacer, connector, 0, spacer, '.', spacer, 1, spacer,
        /// BorderEnd.
        /// </summary>
        public static string GetGtolPreviewString(string symbol, string tolerance1, string tolerance2, string datum1, string datum2, string datum3)
        {
            var stringBuilder = new StringBuilder();

            // Start Border
            stringBuilder.Append(GetByType(EnumSymbolType.BorderStart).Value);
            
            // Symbol
            stringBuilder.Append(ParseValue(symbol));
            if (!String.IsNullOrEmpty(tolerance1))
            {
                stringBuilder.Append(GetByType(EnumSymbolType.VerticalConnector).Value);
                stringBuilder.Append(ParseValue(tolerance1));
            }
            if (!String.IsNullOrEmpty(tolerance2))
            {
                stringBuilder.Append(GetByType(EnumSymbolType.VerticalConnector).Value);
                stringBuilder.Append(ParseValue(tolerance2));
            }
            if (!String.IsNullOrEmpty(datum1))
            {
                stringBuilder.Append(GetByType(EnumSymbolType.VerticalConnector).Value);
                stringBuilder.Append(ParseValue(datum1));
            }
            if (!String.IsNullOrEmpty(datum2))
            {
                stringBuilder.Append(GetByType(EnumSymbolType.VerticalConnector).Value);
                stringBuilder.Append(ParseValue(datum2));
            }
            if (!String.IsNullOrEmpty(datum3))
            {
                stringBuilder.Append(GetByType(EnumSymbolType.VerticalConnector).Value);
                stringBuilder.Append(ParseValue(datum3));
            }

            // End Border
            stringBuilder.Append(GetByType(EnumSymbolType.BorderEnd).Value);

            return stringBuilder.ToString();
        }

        /// <summary>
        /// Only GeometricToleranceStandard placeholders are replaced, so a placeholder of another
        /// class such as "{0268}" stays as literal text. After replacement, every char is followed
        /// by the BorderTopBottom char, so the three-char input "0.1" becomes six chars.
        /// </summary>
        private static string ParseValue(string value) {
            var stringBuilder = new StringBuilder();
            // A null value gives an empty builder, so the method returns an empty string instead
            // of throwing.
            var builder = new StringBuilder(value);
            foreach (var symbol in SymbolInfo.GetByClass(EnumSymbolClass.GeometricToleranceStandard)) {

                // Replace converts every occurrence, so a symbol that appears more than once in
                // the text is substituted each time.
                builder.Replace(symbol.Placeholder, symbol.Value);
            }
            foreach (char ch in builder.ToString())
            {
                stringBuilder.Append(ch);
                stringBuilder.Append(GetByType(EnumSymbolType.BorderTopBottom).Value);
            }

            return stringBuilder.ToString();
        }

        #endregion
    }
}
