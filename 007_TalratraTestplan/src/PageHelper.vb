Imports Inventor

Public Class PageHelper

    ''' <summary>
    ''' Gives the same result as GetActivePage but checks the document type inline rather than
    ''' calling GetTestStepPage.
    ''' </summary>
    Public Shared Function GetPageNextNumber(ByVal application As Application) As Integer
        Dim mReturn As Integer = -1
        ' AndAlso short-circuits, so the active document type is only read when the setting is on.
        If SettingsHandler.GetHandler.SymbolsForActiveSheetOnly AndAlso application.ActiveDocumentType = DocumentTypeEnum.kDrawingDocumentObject Then
            ' The cast depends on the document-type check in the condition above.
            Dim mDrawing As DrawingDocument = CType(application.ActiveDocument, DrawingDocument)
            ' 1-based position of the active sheet; -1 when the setting is off or no drawing is
            ' active.
            mReturn = mDrawing.Sheets.Cast(Of Sheet).ToList.IndexOf(mDrawing.ActiveSheet) + 1
        End If
        Return mReturn
    End Function

    ''' <summary>
    ''' Ignores SymbolsForActiveSheetOnly, unlike the other two methods.
    ''' </summary>
    Public Shared Function GetTestStepPage(ByVal application As Application) As Integer
        Dim mReturn As Integer = -1

        If application.ActiveDocumentType = DocumentTypeEnum.kDrawingDocumentObject Then
            Dim mDrawing As DrawingDocument = CType(application.ActiveDocument, DrawingDocument)
            ' With three sheets and the second one active, IndexOf gives 1, so 2 is returned; if
            ' the active sheet were not found, IndexOf's -1 would give 0.
            mReturn = mDrawing.Sheets.Cast(Of Sheet).ToList.IndexOf(mDrawing.ActiveSheet) + 1
        End If

        Return mReturn
    End Function


    Public Shared Function GetActivePage(ByVal application As Application) As Integer
        ' Callers must treat -1 as "no page", since real page numbers start at 1.
        Dim mReturn As Integer = -1
        If SettingsHandler.GetHandler.SymbolsForActiveSheetOnly Then
            mReturn = GetTestStepPage(application)
        End If
        Return mReturn
    End Function



End Class
