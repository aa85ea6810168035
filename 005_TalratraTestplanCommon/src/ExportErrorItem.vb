' Wraps an ExportErrorInfo as a ListView row with number, element type, message and
' inner-exception message, and keeps the source object for code handling a selected row.
Imports Talratra.Testplan.Common.Export

Namespace Talratra.Testplan.Common
    Public Class ExportErrorItem
        Inherits ListViewItem

        Private mExportError As ExportErrorInfo

        Public Sub New(ExportError As ExportErrorInfo)
            mExportError = ExportError
            Text = ExportError.Number
            SubItems.Add(ExportError.ElementType)
            SubItems.Add(ExportError.Message)
            ' An empty cell keeps the column count the same when there is no inner exception.
            If ExportError.InnerException IsNot Nothing Then
                SubItems.Add(ExportError.InnerException.Message)
            Else
                SubItems.Add("")
            End If
        End Sub

        Public ReadOnly Property ExportError As ExportErrorInfo
            Get
                Return mExportError
            End Get
        End Property

    End Class

End Namespace
