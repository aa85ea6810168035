''' <summary>
''' Chooses which sheets of a drawing to work on, according to a shared setting.
''' </summary>
Public Class SheetHandler

    Public Shared Function GetSheetList(DrawingDocument As Inventor.DrawingDocument) As System.Collections.Generic.List(Of Inventor.Sheet)
        Dim return_value As New System.Collections.Generic.List(Of Inventor.Sheet)
        ' With the setting on, the result holds only the active sheet; otherwise it holds every
        ' sheet, in the order the document lists them.
        If SettingsHandler.GetHandler.SymbolsForActiveSheetOnly Then
            return_value.Add(DrawingDocument.ActiveSheet)
        Else
            For Each sheet As Inventor.Sheet In DrawingDocument.Sheets
                return_value.Add(sheet)
            Next
        End If
        Return return_value
    End Function

End Class
