Namespace Talratra.Testplan.Common.Export
    ''' <summary>
    ''' Defines global options for export
    ''' </summary>
    Public Class CustomExportOptions
        ''' <summary>
        ''' Defaults to False; the file type list below starts empty and is filled in place.
        ''' </summary>
        Public Property EnablePDFExport As Boolean

        ''' <summary>
        ''' Supported Filetypes for new Exports
        ''' </summary>
        Public Property SupportedFileTypes As New List(Of ExportFileType)

    End Class
End Namespace
