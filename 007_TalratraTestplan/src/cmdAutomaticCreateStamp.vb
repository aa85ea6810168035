' Automatically inserts stamps for the drawing elements on every sheet of the active drawing. The
' settings choose which element kinds are collected, and on each sheet the elements are grouped by
' view in a dictionary. Before insertion, the stamp handler's caches are refreshed. The view
' groups are then sorted with ViewSorter, and each element is stamped through
' mStampHandler.InsertStamp in its own transaction. The originally active sheet and screen
' updating are restored at the end, or when an insertion fails.
Imports Inventor

Friend Class cmdAutomaticCreateStamp
    Inherits Command

    Dim mStampHandler As StampHandler

    Public Sub New(ByVal StampHandler As StampHandler)
        mStampHandler = StampHandler
    End Sub

    ''' <summary>
    ''' The button path and direct calls share ExecuteCommand.
    ''' </summary>
    Protected Overrides Sub ButtonDefinition_OnExecute(context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        ' The filter dialog appears only when FilterDisplay is set; cancelling it leaves before
        ' any sheet is touched.
        If SettingsHandler.GetHandler().FilterDisplay Then
            Dim fDlg As New frmFilter
            fDlg.ShowDialog()
            Select Case fDlg.Result
                Case EnumFilterDialogResult.CANCEL
                    Exit Sub
            End Select
        End If

        ' ---------------------------
        ' Set local references
        Dim lDrawing As DrawingDocument
        Dim lActiveSheet As Sheet
        Dim lCurrentSheet As Sheet
        Dim lDimension As DrawingDimension
        Dim lNote As DrawingNote
        Dim lHoleAndThreadNote As HoleThreadNote
        Dim lFeatureControlFrame As FeatureControlFrame
        Dim lSurfaceTexture As SurfaceTextureSymbol
        Dim lSymbols As SketchedSymbol
        Dim lSheets As List(Of Sheet)
        Dim chamfernote As ChamferNote


        ' ---------------------------
        ' Initialize local references
        lDrawing = cd.ActiveDocument
        ' Saved so the user's sheet can be reactivated, because the loop below activates each
        ' sheet in turn.
        lActiveSheet = lDrawing.ActiveSheet

        lSheets = SheetHandler.GetSheetList(lDrawing)

        For Each lCurrentSheet In lSheets

            ' Activate current sheet for object collections
            lCurrentSheet.Activate()

            ' ---------------------------
            ' Create cache for all drawing elements by view
            Dim lDrawingElementsCache As New Dictionary(Of String, ViewDrawingElementsCollection)
            ' Bucket for elements whose View is Nothing; view buckets are added lazily by
            ' AddDrawingElementToCache.
            lDrawingElementsCache.Add("NOVIEW", New ViewDrawingElementsCollection)

            Dim lNewDrawingElement As DrawingElement
            Dim lVdrc As ViewDrawingElementsCollection

            ' ---------------------------
            ' Dimensions
            If SettingsHandler.GetHandler().FilterDimensions Then
                Try
                    For Each lDimension In lCurrentSheet.DrawingDimensions
                        Dim bCreateStamp As Boolean = False

                        ' Basic tolerances are kept unless only toleranced dimensions are wanted,
                        ' reference dimensions are kept only when FilterReferenceDimensions is
                        ' set, and every other tolerance type is kept.
                        Select Case lDimension.Tolerance.ToleranceType
                            Case ToleranceTypeEnum.kBasicToleranceType
                                bCreateStamp = Not SettingsHandler.GetHandler().FilterDimensionsWithToleranceOnly
                            Case ToleranceTypeEnum.kReferenceToleranceType
                                bCreateStamp = SettingsHandler.GetHandler().FilterReferenceDimensions
                            Case Else
                                bCreateStamp = True
                        End Select

                        ' not part of Ordinates Set -> ok
                        If TypeOf lDimension Is OrdinateDimension Then
                            Dim lOrdinatesDimension As OrdinateDimension
                            lOrdinatesDimension = lDimension
                            If lOrdinatesDimension.IsOrdinateSetMember Then
                                ' Only the origin member of an ordinate set needs
                                ' FilterOrdinateSetOrigins as well; other set members keep the
                                ' tolerance decision.
                                If lOrdinatesDimension.OrdinateDimensionSet.OriginMember Is lOrdinatesDimension Then
                                    bCreateStamp = bCreateStamp And SettingsHandler.GetHandler().FilterOrdinateSetOrigins
                                End If
                            End If
                        End If
                        If bCreateStamp Then
                            ' Each dimension has its own Try, so an element that fails to build is
                            ' skipped and the loop goes on.
                            Try
                                lNewDrawingElement = New DrawingElement(lDimension)
                                AddDrawingElementToCache(lDrawingElementsCache, lNewDrawingElement)
                            Catch ex As Exception
                            End Try
                        End If
                    Next

                    ' Chamfer notes are collected under the dimensions setting. They share the
                    ' outer Try, so one failure here stops the remaining chamfer notes on this
                    ' sheet.
                    For Each chamfernote In lCurrentSheet.DrawingNotes.ChamferNotes
                        lNewDrawingElement = New DrawingElement(chamfernote)
                        AddDrawingElementToCache(lDrawingElementsCache, lNewDrawingElement)
                    Next
                Catch ex As Exception
                End Try
            End If

            ' ---------------------------
            ' Notes
            If SettingsHandler.GetHandler().FilterNotes Then
                Try
                    For Each lNote In lCurrentSheet.DrawingNotes
                        lNewDrawingElement = New DrawingElement(lNote)
                        AddDrawingElementToCache(lDrawingElementsCache, lNewDrawingElement)

                    Next
                Catch ex As Exception
                End Try
            End If

            ' ---------------------------
            ' Holes and Threads
            If SettingsHandler.GetHandler().FilterHolesAndThreads Then
                Dim aToleranceTypes As New System.Collections.Generic.List(Of String)
                aToleranceTypes.AddRange([Enum].GetNames(GetType(ToleranceTypeEnum)))

                Try
                    For Each lHoleAndThreadNote In lCurrentSheet.DrawingNotes.HoleThreadNotes
                        '' alle Löcher- und Gewindenote-Floats ausfiltern, welche eine Toleranz enthalten
                        ''-------------------------
                        Dim bCreateStamp As Boolean = True
                        ' With the tolerance filter on, a hole or thread note is kept only if its
                        ' formatted text contains the name of any ToleranceTypeEnum member as
                        ' plain text; with the filter off, every note is kept.
                        If SettingsHandler.GetHandler().FilterHolesAndThreadsWithTolerances Then
                            bCreateStamp = False
                            Dim sHoleThreadNote = lHoleAndThreadNote.FormattedHoleThreadNote
                            For Each sToleranceType As String In aToleranceTypes
                                If sHoleThreadNote.Contains(sToleranceType) Then
                                    bCreateStamp = True
                                    Exit For
                                End If
                            Next sToleranceType
                        End If
                        ''-------------------------
                        If bCreateStamp Then
                            lNewDrawingElement = New DrawingElement(lHoleAndThreadNote)
                            AddDrawingElementToCache(lDrawingElementsCache, lNewDrawingElement)
                        End If
                    Next
                Catch ex As Exception
                End Try
            End If


            ' ---------------------------
            ' Sketched Symbols
            If SettingsHandler.GetHandler().FilterSymbols Then
                Try
                    For Each lSymbols In lCurrentSheet.SketchedSymbols
                        ' Symbols whose names begin with VDA_Stamp_, compared without regard to
                        ' case, are never collected.
                        If Not lSymbols.Name.ToUpperInvariant.StartsWith("VDA_Stamp_".ToUpperInvariant()) Then

                            lNewDrawingElement = New DrawingElement(lSymbols)
                            AddDrawingElementToCache(lDrawingElementsCache, lNewDrawingElement)
                        End If
                    Next
                Catch ex As Exception
                End Try
            End If

            'Feature Control Frame (H&S)
            If SettingsHandler.GetHandler().FilterOthers Then
                Try
                    For Each lFeatureControlFrame In lCurrentSheet.FeatureControlFrames
                        ' Each row of a feature control frame becomes its own drawing element and
                        ' so gets its own stamp.
                        For Each lFeatureControlFrameRow As Inventor.FeatureControlFrameRow In lFeatureControlFrame.FeatureControlFrameRows
                            lNewDrawingElement = New DrawingElement(lFeatureControlFrameRow)
                            AddDrawingElementToCache(lDrawingElementsCache, lNewDrawingElement)
                        Next

                    Next
                Catch ex As Exception
                End Try

            End If

            ' ---------------------------
            ' Surface Textures
            If SettingsHandler.GetHandler().FilterSurfaceTextures Then
                Try
                    For Each lSurfaceTexture In lCurrentSheet.SurfaceTextureSymbols
                        lNewDrawingElement = New DrawingElement(lSurfaceTexture)
                        AddDrawingElementToCache(lDrawingElementsCache, lNewDrawingElement)
                    Next
                Catch ex As Exception
                End Try
            End If

            ' Screen updating is turned off for each sheet and is turned back on only after the
            ' last sheet or on failure.
            cd.ScreenUpdating = False
            ' Caches are refreshed for each sheet, after collection and before insertion.
            mStampHandler.UpdateStampCache()
            mStampHandler.UpdateSketchedSymbolDefinitionCache()

            ' ---------------------------
            ' Create stamps grouped by view
            Dim lDrawingElementCollections As New ArrayList
            For Each lVdrc In lDrawingElementsCache.Values
                lDrawingElementCollections.Add(lVdrc)
            Next
            ' The stamps are inserted view group by view group, in the order ViewSorter gives, and
            ' in collection order within each group.
            lDrawingElementCollections.Sort(New ViewSorter)

            For Each lVdrc In lDrawingElementCollections
                For Each lNewDrawingElement In lVdrc.GetList()
                    Dim lTransaction As Inventor.Transaction
                    ' One transaction per stamp, so a failure undoes only the current insertion,
                    ' and stamps already inserted stay in the document.
                    lTransaction = mTransactionManager.StartTransaction(cd.ActiveDocument, My.Resources.Cmd_CreateStamps_Name)

                    Try
                        mStampHandler.InsertStamp(lNewDrawingElement, True)
                    Catch
                        ' On failure the current transaction is rolled back, screen updating and
                        ' the original sheet are restored, and the exception is rethrown to the
                        ' caller.
                        lTransaction.Abort()
                        cd.ScreenUpdating = True
                        lActiveSheet.Activate()
                        Throw
                    End Try

                    lTransaction.End()
                Next
            Next

        Next
        ' Reached only when every sheet succeeded; the user is returned to the sheet that was
        ' active at the start.
        cd.ScreenUpdating = True
        lActiveSheet.Activate()

    End Sub


    Private Sub AddDrawingElementToCache(ByVal DrawingElementsCache As Dictionary(Of String, ViewDrawingElementsCollection), ByVal DrawingElement As DrawingElement)
        Dim lVdrc As ViewDrawingElementsCollection
        ' The key is the upper-cased view name, so views whose names differ only in case share one
        ' bucket, and the first element creates it with its own view.
        If Not DrawingElement.View Is Nothing Then
            If Not DrawingElementsCache.ContainsKey(DrawingElement.View.Name.ToUpper) Then
                DrawingElementsCache.Add(DrawingElement.View.Name.ToUpper, New ViewDrawingElementsCollection(DrawingElement.View))
            End If
            lVdrc = DrawingElementsCache(DrawingElement.View.Name.ToUpper)
        Else
            ' Elements with no view go into the NOVIEW bucket created at the start of each sheet.
            lVdrc = DrawingElementsCache("NOVIEW")
        End If
        lVdrc.Add(DrawingElement)
    End Sub
End Class
