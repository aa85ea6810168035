using Talratra.Testplan.Common.TestplanTypes.Settings;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Text;

namespace Talratra.Testplan.Common.TestplanTypes
{
    /// <summary>
    /// Class for Symbol Definition
    /// </summary>
    public class SymbolDefinition
    {
        /// <summary>
        /// Symbol Id
        /// </summary>
        public string Id { get; set; }
        /// <summary>
        /// Symbol Name
        /// </summary>
        public string DisplayName { get; set; }
        /// <summary>
        /// Symbol Type
        /// </summary>
        public SymbolTypeInfo SymbolType { get; set; }
        /// <summary>
        /// Symbol Color
        /// </summary>
        public Color Color { get; set; } = Color.FromArgb(0x10, 0x81, 0xc7);
        /// <summary>
        /// Symbol Radius
        /// </summary>
        public double Radius { get; set; } = 0.35;
        /// <summary>
        /// Symbol Font Size
        /// </summary>
        public double FontSize { get; set; } = 0.28;
        /// <summary>
        /// Symbol Offset X
        /// </summary>
        public double OffsetX { get; set; } = 0.25;
        /// <summary>
        /// Symbol Offset Y
        /// </summary>
        public double OffsetY { get; set; } = 0.5;
        /// <summary>
        /// true, if Symbol has Arrow
        /// </summary>
        public bool CreateArrow { get; set; } = true;
        /// <summary>
        /// true, if Symbol has Fill Arrow
        /// </summary>
        public bool FillArrow { get; set; } = true;
        /// <summary>
        /// Distance between circle and text line
        /// </summary>
        public double LineDistance { get; set; } = 0.05;
        /// <summary>
        /// List of default values
        /// </summary>
        public List<PropertyDefaultValue> DefaultValues { get; private set; } = new List<PropertyDefaultValue>();
        /// <summary>
        /// returns string representation of the object
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            return this.DisplayName;
        }
        /// <summary>
        /// clones object "by value"
        /// </summary>
        /// <returns></returns>
        public SymbolDefinition Clone()
        {
            // DefaultValues has a private setter, so the clone receives copies of the entries
            // added one by one. SymbolType is shared by reference.
            SymbolDefinition clonedDefinition = new SymbolDefinition();
            clonedDefinition.Id = this.Id;
            clonedDefinition.DisplayName = this.DisplayName;
            clonedDefinition.SymbolType = this.SymbolType;
            clonedDefinition.Color = this.Color;
            clonedDefinition.Radius = this.Radius;
            clonedDefinition.FontSize = this.FontSize;
            clonedDefinition.OffsetX = this.OffsetX;
            clonedDefinition.OffsetY = this.OffsetY;
            clonedDefinition.CreateArrow = this.CreateArrow;
            clonedDefinition.FillArrow = this.FillArrow;
            clonedDefinition.LineDistance = this.LineDistance;
            this.DefaultValues.ForEach(v => {
                clonedDefinition.DefaultValues.Add(v.Clone());
            });

            return clonedDefinition;
        }
        /// <summary>
        /// compares objects semantic value
        /// </summary>
        /// <param name="compareSymbol">Compare SymbolDefinition Object</param>
        /// <returns>true, if objects are equal or semantically equal</returns>
        public bool IsEqual(SymbolDefinition compareSymbol)
        {
            // Id and DefaultValues are not compared. The name is compared without regard to case,
            // and the doubles must match exactly. SymbolType must be non-null on both objects.
            return string.Equals(this.DisplayName, compareSymbol.DisplayName, StringComparison.OrdinalIgnoreCase) &&
                this.SymbolType.SymbolType == compareSymbol.SymbolType.SymbolType &&
                this.Color.ToArgb() == compareSymbol.Color.ToArgb() &&
                this.Radius == compareSymbol.Radius &&
                this.FontSize == compareSymbol.FontSize &&
                this.OffsetX == compareSymbol.OffsetX &&
                this.OffsetY == compareSymbol.OffsetY &&
                this.CreateArrow == compareSymbol.CreateArrow &&
                this.FillArrow == compareSymbol.FillArrow &&
                this.LineDistance == compareSymbol.LineDistance;
        }
        /// <summary>
        /// Returns the hashcode for this symbol style including the color
        /// </summary>
        /// <param name="layerKey">key of the layer</param>
        /// <returns>Hashcode</returns>
        public string GetSymbolStyleHashExt(string layerKey)
        {
            // The color is appended to the core key so that styles differing only in color get
            // different keys. For example, "..._#COLOR#-15695417" for the default color's ARGB
            // value.
            StringBuilder result = new StringBuilder();
            result.Append(this.GetSymbolStyleHash(layerKey));

            result.Append("_#COLOR#");
            result.Append(this.Color.ToArgb().ToString());

            return result.ToString();
        }
        /// <summary>
        /// Returns the hashcode for this symbol style core
        /// </summary>
        /// <param name="layerKey">key of the layer</param>
        /// <returns>Hashcode</returns>
        public string GetSymbolStyleHash(string layerKey)
        {
            // With the defaults the key is "TRUE_TRUE_0.05_0.28_0.35_<LAYER>_<type number>". The
            // offsets and the name are not part of the key.
            StringBuilder result = new StringBuilder();
            result.Append(this.CreateArrow ? "TRUE" : "FALSE");
            result.Append("_");

            // Without a filled arrow, LineDistance is written as 0, so its value does not split
            // otherwise equal styles.
            if (this.FillArrow)
            {
                result.Append("TRUE");
                result.Append("_");
                // Invariant culture keeps a '.' decimal point, so keys do not change with the
                // user's locale.
                result.Append(this.LineDistance.ToString(CultureInfo.InvariantCulture));
            }
            else
            {
                result.Append("FALSE");
                result.Append("_");
                result.Append("0");
            }

            result.Append("_");
            result.Append(this.FontSize.ToString(CultureInfo.InvariantCulture));
            result.Append("_");
            result.Append(this.Radius.ToString(CultureInfo.InvariantCulture));
            result.Append("_");
            // Upper-casing makes the layer part case-insensitive. layerKey must not be null.
            result.Append(layerKey.ToUpperInvariant());

            result.Append("_");
            result.Append(((int)this.SymbolType.SymbolType).ToString());

            return result.ToString();
        }
    }
}
