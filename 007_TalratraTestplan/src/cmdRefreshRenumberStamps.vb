Imports Inventor
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports Talratra.Testplan.Common.TestplanTypes

''' <summary>
''' Renumbers all stamps of the active test plan type, across the sheets from SheetHandler, as
''' 1..n in StampSorter order.
''' </summary>
Friend Class cmdRefreshRenumberStamps
    Inherits Command
    Private mAddInApplication As AddInApplication
    Private mStampHandler As StampHandler

    Sub New(ByVal AddInApplication As AddInApplication)
        mAddInApplication = AddInApplication
        mStampHandler = mAddInApplication.StampHandler
    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        Dim oDrawingDoc As DrawingDocument
        Dim oActiveSheet As Sheet
        Dim SheetList As List(Of Sheet)
        Dim StampList As ArrayList
        Dim oSketchedSymbol As SketchedSymbol
        Dim oTransaction As Transaction
        Dim TestplanTypeKey As String
        Dim i As Integer

        oDrawingDoc = cd.ActiveDocument
        oActiveSheet = oDrawingDoc.ActiveSheet        'Aktives Blatt merken

        SheetList = SheetHandler.GetSheetList(oDrawingDoc)

        'Erzeuge neue Obejktliste in der ArrayList
        StampList = New ArrayList()


        TestplanTypeKey = TestplanTypeHandler.Instance.ActiveType.Key
        'Schreibe alle Testplanobjekte auf dem Dokument in Liste
        For Each Sheet As Sheet In SheetList
            ' For Stamps: Cachen geht nicht, da man auf das Sketched Symbol kein Event behandeln kann
            For Each oSketchedSymbol In Sheet.SketchedSymbols
                ' The name check ignores case. Stamps of other test plan types are not
                ' collected, so they keep their numbers.
                If oSketchedSymbol.Name.ToUpper.StartsWith("VDA_Stamp_".ToUpper) Then
                    If AttributeHelper.GetStringValue("TESTPLANTYPE", oSketchedSymbol) = TestplanTypeKey Then
                        StampList.Add(oSketchedSymbol)
                    End If
                End If
            Next
        Next

        ' Sortieren nach TestplanNumber (9.7.2018)
        StampList.Sort(New StampSorter())

        ' A single transaction wraps the whole renumbering, including the cache updates and
        ' the sheet changes.
        oTransaction = mTransactionManager.StartTransaction(cd.ActiveDocument, My.Resources.Cmd_RefreshRenumber_Name)

        mStampHandler.UpdateSketchedSymbolDefinitionCache()

        mStampHandler.UpdateObjectCache()
        ' The flag is set before the loop and cleared in Finally, so it is reset even when a
        ' stamp throws.
        mStampHandler.RefreshRenumberActive = True

        'Aktuallsieren von allen Objekten in einer ForSchleife über alle Objekte in Liste
        i = 0
        ' The first exception ends the loop, rolls back the whole renumbering and shows a
        ' message.
        Try
            For Each oSketchedSymbol In StampList
                ' Numbers start at 1. Example: the third stamp after sorting gets 3.
                i += 1
                ' Each stamp's own sheet is activated before it is refreshed.
                oSketchedSymbol.Parent.Activate()
                mStampHandler.RefreshStamp(oSketchedSymbol, i, SettingsHandler.GetHandler.RefreshStampData)
            Next
        Catch ex As Exception
            oTransaction.Abort()
            oActiveSheet.Activate()   ' Aktives Blatt wieder aktivieren 
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        Finally
            mStampHandler.RefreshRenumberActive = False
        End Try

        ' The stamp cache is rebuilt only after all numbers are written.
        mStampHandler.UpdateStampCache()
        oActiveSheet.Activate()   ' Aktives Blatt wieder aktivieren 

        oTransaction.End()

    End Sub

End Class
