/*
 * Shows a surface-finish annotation as a grid of borderless text boxes in a table layout, with
 * glyph boxes using the Y14.5M-2009 symbol font and value boxes using Arial. The constructor
 * builds the grid, and InitValues then fills every box; nothing else changes the text.
 */
using Talratra.Units;
using System.Windows.Forms;
using Talratra.Testplan.Common.Symbols;
using Talratra.Testplan.Common.JALNENOR;

namespace Talratra.Testplan.Common.TestStep.UI
{
    public partial class uctSurfacePreview : UserControl
    {
        internal TableLayoutPanel tlpMain;
        internal TextBox txtSymbol2;
        internal TextBox txtRoughness1;
        internal TextBox txtRoughness2;
        internal TextBox txtProcess;
        internal TextBox txtSymbol1;
        internal TextBox TextBox1;
        internal TextBox txtMachineAllowance;
        internal TextBox txtRoughness3;
        internal TextBox txtRoughness4;
        public uctSurfacePreview()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Each string is copied into its box as given, with no parsing or checks. A null
        /// surfaceType or direction throws a NullReferenceException at the txtSymbol2 line, after
        /// the four roughness boxes are already filled.
        /// </summary>
        public void InitValues(string roughnessValue1, string roughnessValue2, string roughnessValue3, string roughnessValue4, SurfaceTypeInfo surfaceType, SurfaceDirectionInfo direction, string machiningAllowance, string processNote)
        {
            txtRoughness1.Text = roughnessValue1;
            txtRoughness2.Text = roughnessValue2;
            txtRoughness3.Text = roughnessValue3;
            txtRoughness4.Text = roughnessValue4;
            // txtSymbol1 spans grid rows 2 and 3. It gets a leading space, then the SurfaceRight
            // glyph and the SurfaceTop glyph.
            txtSymbol1.Text = " " + SymbolInfo.GetByType(EnumSymbolType.SurfaceRight).Value + SymbolInfo.GetByType(EnumSymbolType.SurfaceTop).Value;
            txtSymbol2.Text = surfaceType.Symbol.Value + direction.Symbol.Value;
            txtMachineAllowance.Text = machiningAllowance;
            txtProcess.Text = processNote;
            // Four SurfaceTop glyphs fill grid cell (3, 2), between the process note and the lower
            // roughness values.
            TextBox1.Text = SymbolInfo.GetByType(EnumSymbolType.SurfaceTop).Value + SymbolInfo.GetByType(EnumSymbolType.SurfaceTop).Value + SymbolInfo.GetByType(EnumSymbolType.SurfaceTop).Value + SymbolInfo.GetByType(EnumSymbolType.SurfaceTop).Value;
        }
    }
}
