' Creates stamps for the drawing items currently selected. ExecuteCommand first turns the
' selection into an ordered list of DrawingElements. Ordinate, baseline and chain dimension sets
' and feature control frames are expanded into their members according to the settings. If the
' list is not empty, one transaction is opened and one stamp is inserted per element. Errors other
' than cancellation abort the transaction, and every error ends in a message box.
Imports Inventor
Imports Talratra.Testplan.Common

Friend Class cmdCreateStamp
    Inherits Command

    Private mStampHandler As StampHandler

    Public Sub New(ByVal StampHandler As StampHandler)
        MyBase.new()
        Me.mStampHandler = StampHandler
    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(Context As NameValueMap)
        Me.ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        ' elmList keeps insertion order, which is the order in which stamps are created.
        Dim sel As SelectSet, t As Transaction, elmList As New ArrayList
        Dim firstElement As Boolean
        sel = cd.ActiveDocument.SelectSet

        Try
            If sel.Count > 0 Then
                Dim itm As Object

                ' SelectSet is 1-based, so the loop runs from 1 to Count.
                For intIndex = 1 To sel.Count
                    Dim elm As DrawingElement = Nothing
                    itm = sel.Item(intIndex)

                    If TypeOf (itm) Is DrawingDimension Then
                        If TypeOf itm Is Inventor.OrdinateDimension Then
                            Dim ordDim As Inventor.OrdinateDimension = itm
                            ' A set member expands to the whole set unless
                            ' DimensionSetSingleSelection is on; in that case only the picked
                            ' dimension is stamped.
                            If ordDim.IsOrdinateSetMember And Not SettingsHandler.GetHandler.DimensionSetSingleSelection Then
                                Dim ordElmsList As New List(Of DrawingElement)
                                Dim ordSet As Inventor.OrdinateDimensionSet = ordDim.OrdinateDimensionSet

                                For Each ordDim In ordSet.Members
                                    ' The origin member is left out only when
                                    ' DimensionSetExcludeOrigin is set, and members with reference
                                    ' tolerance only when DimensionSetExcludeReference is set. For
                                    ' example, a four-member set with one origin and a different
                                    ' reference member yields 2 elements when both settings are
                                    ' on.
                                    If ordDim IsNot ordSet.OriginMember OrElse SettingsHandler.GetHandler.DimensionSetExcludeOrigin = False Then
                                        If Not ordDim.Tolerance.ToleranceType = DimensionToleranceTypeEnum.kReferenceTolerance OrElse SettingsHandler.GetHandler.DimensionSetExcludeReference = False Then
                                            elm = New DrawingElement(ordDim)
                                            If elm IsNot Nothing Then ordElmsList.Add(elm)
                                        End If
                                    End If
                                Next
                                ' Ordinate members are sorted with SortOrdinateDimensionElements
                                ' before being appended, while baseline and chain members keep
                                ' their set order.
                                ordElmsList.Sort(New SortOrdinateDimensionElements)
                                elmList.AddRange(ordElmsList)
                                ' Cleared so the shared add after the If chain does not append the
                                ' last member a second time.
                                elm = Nothing
                            Else
                                elm = New DrawingElement(itm)
                            End If
                        ElseIf TypeOf itm Is Inventor.LinearGeneralDimension Then
                            Dim ldim As Inventor.LinearGeneralDimension = itm
                            If ldim.IsBaselineSetMember And Not SettingsHandler.GetHandler.DimensionSetSingleSelection Then
                                Dim blSet As BaselineDimensionSet = ldim.BaselineDimensionSet
                                For Each ldim In blSet.Members
                                    If Not ldim.Tolerance.ToleranceType = DimensionToleranceTypeEnum.kReferenceTolerance OrElse SettingsHandler.GetHandler.DimensionSetExcludeReference = False Then
                                        elm = New DrawingElement(ldim)
                                        If elm IsNot Nothing Then elmList.Add(elm)
                                    End If
                                Next
                                elm = Nothing
                            ElseIf ldim.IsChainSetMember And Not SettingsHandler.GetHandler.DimensionSetSingleSelection Then
                                Dim chSet As ChainDimensionSet = ldim.ChainDimensionSet
                                For Each ldim In chSet.Members
                                    If Not ldim.Tolerance.ToleranceType = DimensionToleranceTypeEnum.kReferenceTolerance OrElse SettingsHandler.GetHandler.DimensionSetExcludeReference = False Then
                                        elm = New DrawingElement(ldim)
                                        If elm IsNot Nothing Then elmList.Add(elm)
                                    End If
                                Next
                                elm = Nothing
                            Else
                                elm = New DrawingElement(itm)
                            End If
                        Else
                            elm = New DrawingElement(itm)
                        End If
                    ElseIf TypeOf itm Is DrawingNote Then
                        elm = New DrawingElement(itm)
                    ElseIf TypeOf (itm) Is FeatureControlFrame Then
                        Dim fcs = CType(itm, FeatureControlFrame)
                        ' Each row of a feature control frame gets its own element, and so its own
                        ' stamp.
                        For Each fc As FeatureControlFrameRow In fcs.FeatureControlFrameRows
                            elm = New DrawingElement(fc)
                            elmList.Add(elm)
                        Next
                        elm = Nothing
                    ElseIf TypeOf (itm) Is SurfaceTextureSymbol Then
                        elm = New DrawingElement(itm)
                    ElseIf TypeOf (itm) Is Sketch Then
                        elm = New DrawingElement(itm)
                    ElseIf TypeOf (itm) Is SketchedSymbol Then
                        ' Existing stamps, recognised by the VDA_Stamp_ name prefix regardless of
                        ' case, are skipped, so a stamp is never stamped itself.
                        If CType(itm, SketchedSymbol).Name.ToUpperInvariant.StartsWith("VDA_Stamp_".ToUpperInvariant) Then
                            Continue For
                        End If
                        elm = New DrawingElement(itm)
                    End If
                    If elm IsNot Nothing Then elmList.Add(elm)
                Next

                ' No transaction is opened when nothing that can be stamped was selected.
                If elmList.Count > 0 Then
                    t = mTransactionManager.StartTransaction(cd.ActiveDocument, My.Resources.Cmd_CreateStampManual_Name)
                    mStampHandler.UpdateStampCache()
                    mStampHandler.UpdateSketchedSymbolDefinitionCache()
                    ' StartStampProcess is called only when there is more than one element, while
                    ' EndStampProcess runs after every loop.
                    If elmList.Count > 1 Then
                        mStampHandler.StartStampProcess()
                    End If
                    ' The first insert always gets False; later ones get MultiSelectAutonumber.
                    ' For example, three elements with that setting on are inserted with False,
                    ' True, True.
                    firstElement = False
                    For Each elm As DrawingElement In elmList
                        Try
                            mStampHandler.InsertStamp(elm, firstElement)
                            firstElement = SettingsHandler.GetHandler.MultiSelectAutonumber
                        Catch ex As CancelProcessException
                            Exit For
                        Catch
                            mStampHandler.EndStampProcess()
                            t.Abort()
                            Throw
                        End Try
                    Next
                    mStampHandler.EndStampProcess()
                    t.End()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
End Class
