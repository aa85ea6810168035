' Refreshes test plan stamps on the active drawing without renumbering them. A stamp is a sketched
' symbol whose name starts with VDA_Stamp_ (compared case-insensitively) and whose TESTPLANTYPE
' attribute equals the active test plan type's key. If anything is preselected, only matching
' selected stamps are refreshed. Otherwise every matching stamp on every sheet from SheetHandler
' is refreshed. Each stamp keeps the number stored in its NUMBER attribute and gets its own
' transaction.
Imports Inventor
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports Talratra.Testplan.Common.TestplanTypes

Friend Class cmdRefreshStamps
    Inherits Command
    Private mStampHandler As StampHandler

    Sub New(ByVal StampHandler As StampHandler)
        mStampHandler = StampHandler
    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        Dim oDrawingDoc As DrawingDocument
        Dim oActiveSheet As Sheet
        Dim SheetList As List(Of Sheet)
        Dim oSketchedSymbol As SketchedSymbol
        Dim oSelectSet As SelectSet
        Dim oObj As Object
        Dim oTransaction As Transaction
        Dim TestplanTypeKey As String

        oDrawingDoc = cd.ActiveDocument
        cd.ScreenUpdating = False

        mStampHandler.UpdateSketchedSymbolDefinitionCache()

        TestplanTypeKey = TestplanTypeHandler.Instance.ActiveType.Key

        ' Vorauswahl berücksichtigen
        oSelectSet = cd.ActiveDocument.SelectSet
        ' A non-empty selection limits the refresh to the selected objects; objects that are not
        ' stamps of the active type are skipped.
        If (oSelectSet.Count > 0) Then
            Dim Objs As New List(Of Object)
            Dim i As Integer

            ' The selection is copied into a list first, so the loop does not iterate the live
            ' SelectSet while stamps are changed.
            Objs.AddRange(DirectCast(oSelectSet, System.Collections.IEnumerable).Cast(Of Object)().ToArray())

            For i = 0 To Objs.Count - 1
                oObj = Objs(i)
                If TypeOf oObj Is SketchedSymbol Then
                    oSketchedSymbol = CType(oObj, SketchedSymbol)
                    If oSketchedSymbol.Name.ToUpper.StartsWith("VDA_Stamp_".ToUpper) Then
                        If AttributeHelper.GetStringValue("TESTPLANTYPE", oSketchedSymbol) = TestplanTypeKey Then
                            ' One transaction per stamp. An exception from RefreshStamp is
                            ' swallowed and the transaction is still ended, so one failing stamp
                            ' does not stop the others.
                            oTransaction = mTransactionManager.StartTransaction(cd.ActiveDocument, My.Resources.Cmd_Refresh_Name)

                            Try
                                mStampHandler.RefreshStamp(oSketchedSymbol, AttributeHelper.GetIntValue("NUMBER", oSketchedSymbol), SettingsHandler.GetHandler.RefreshStampData)
                            Catch ex As Exception
                                'NOP
                            End Try

                            oTransaction.End()

                        End If
                    End If
                End If
            Next
        Else
            ' The current sheet is remembered, because the loop below activates each sheet in
            ' turn.
            oActiveSheet = oDrawingDoc.ActiveSheet        'Aktives Blatt merken

            SheetList = SheetHandler.GetSheetList(oDrawingDoc)

            For Each oSheet As Sheet In SheetList

                ' Each sheet is made active before its stamps are refreshed; at the end the
                ' remembered sheet is activated again.
                oSheet.Activate()

                For Each oSketchedSymbol In oSheet.SketchedSymbols
                    If oSketchedSymbol.Name.ToUpper.StartsWith("VDA_Stamp_".ToUpper) Then
                        If AttributeHelper.GetStringValue("TESTPLANTYPE", oSketchedSymbol) = TestplanTypeKey Then
                            oTransaction = mTransactionManager.StartTransaction(cd.ActiveDocument, My.Resources.Cmd_Refresh_Name)

                            Try
                                mStampHandler.RefreshStamp(oSketchedSymbol, AttributeHelper.GetIntValue("NUMBER", oSketchedSymbol), SettingsHandler.GetHandler.RefreshStampData)
                            Catch ex As Exception
                                'NOP
                            End Try

                            oTransaction.End()
                        End If
                    End If
                Next

            Next

            oActiveSheet.Activate()   ' Aktives Blatt wieder aktivieren 

        End If

        ' Screen updating was switched off before the refresh and is turned back on here, on both
        ' paths.
        cd.ScreenUpdating = True

    End Sub
End Class
