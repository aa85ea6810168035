' Fills a surface-finish preview from caller-supplied roughness values, surface type, direction,
' machining allowance and process note, building symbol text by joining glyph values looked up
' through SymbolInfo.
Imports Talratra.Testplan.Common.Symbols

Namespace Talratra.Testplan.Common
Public Class uctSurfacePreview
    Public Sub InitValues(RoughnessValue1 As String, RoughnessValue2 As String, SurfaceType As TestStep.SurfaceTypeInfo, Direction As TestStep.SurfaceDirectionInfo, MachiningAllowance As String, ProcessNote As String)
        txtRoughness1.Text = RoughnessValue1
        txtRoughness2.Text = RoughnessValue2

        ' The first symbol line is fixed: a leading space, then the SurfaceRight and SurfaceTop
        ' glyphs, regardless of the arguments.
        txtSymbol1.Text = " " + SymbolInfo.GetSymbolByType(EnumSymbolType.SurfaceRight).Value + SymbolInfo.GetSymbolByType(EnumSymbolType.SurfaceTop).Value
        ' SurfaceType and Direction must both be non-Nothing, since each one's Symbol is read.
        txtSymbol2.Text = SurfaceType.Symbol.Value + Direction.Symbol.Value

        txtMachineAllowance.Text = MachiningAllowance

        txtProcess.Text = ProcessNote

        ' The same SurfaceTop glyph is repeated four times.
        TextBox1.Text = SymbolInfo.GetSymbolByType(EnumSymbolType.SurfaceTop).Value + SymbolInfo.GetSymbolByType(EnumSymbolType.SurfaceTop).Value + SymbolInfo.GetSymbolByType(EnumSymbolType.SurfaceTop).Value + SymbolInfo.GetSymbolByType(EnumSymbolType.SurfaceTop).Value
    End Sub
End Class
End Namespace
