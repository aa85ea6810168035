Namespace Talratra.Testplan.Common.Export
''' <summary>
''' Implicit numbering gives CSV 0, Excel 1 and JALNENOR 2, so an unset file type is CSV.
''' </summary>
Public Enum EnumExportFileType
    CSV
    Excel
    JALNENOR
End Enum
End Namespace
