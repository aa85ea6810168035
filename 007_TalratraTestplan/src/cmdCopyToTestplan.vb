' Copies the stamps of one testplan type to another across every sheet of the active drawing,
' using the source, target and options chosen in the frmCopy dialog. After the dialog returns OK,
' one transaction is opened, the target type is activated and DeleteAll runs. Each sheet is then
' visited twice in turn: first with the source type active, to collect pairs of stamp and test
' step, then with the target type active, to copy each test step and insert a stamp for it. The
' stamp handler caches are refreshed after every type switch. The Finally block restores the
' original type, sheet and screen updating, and ends the transaction unless it was aborted.
Imports Inventor
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Forms

Friend Class cmdCopyToTestplan
    Inherits Command

    Private mStampHandler As StampHandler
    Private mApplication As AddInApplication
    Private mFormSettingsHandler As Common.Forms.SettingsHandler

    ''' <summary>
    ''' Registers the button through CreateButton with the given CLSID. DeleteAll later runs on the
    ''' stamp handler passed in here, while cache refreshes and inserts go through
    ''' mApplication.StampHandler.
    ''' </summary>
    Public Sub New(ByVal stampHandler As StampHandler, ByVal addInApplication As AddInApplication, ByVal CLSID As String)
        MyBase.new()

        ' Objekte zuordnen
        mStampHandler = stampHandler
        mApplication = addInApplication

        ' Einstellungen für Formulare laden
        mFormSettingsHandler = SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")

        CreateButton(mApplication.InventorApplication, False, My.Resources.Cmd_CopyToTestplan_Name, "TALRATRA:InventorTestplanAutomation:CopyToTestplan", Inventor.CommandTypesEnum.kShapeEditCmdType, CLSID,
                      My.Resources.Cmd_CopyToTestplan_Description, My.Resources.Cmd_CopyToTestplan_Description, My.Resources.Copy_16, My.Resources.Copy_32, Inventor.ButtonDisplayEnum.kDisplayTextInLearningMode)

    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(Context As NameValueMap)
        Me.ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        ' Bild-Formular anzeigen
        Using p As New frmCopy
            Dim imageNumber As Integer
            ' Nothing is changed unless the dialog returns OK; the Using block disposes the form
            ' either way, after the copy has finished.
            If p.ShowDialog = DialogResult.OK Then
                Dim activePage As Integer
                ' Testspan-Typen merken
                Dim activeTestplanType = TestplanTypeHandler.Instance.ActiveType
                Dim sourceTestplanType = p.SelectedSourceTestplan
                Dim targetTestplanType = p.SelectedTargetTestplan

                ' Schreiben von Bildschirmmeldungen deaktivieren
                cd.ScreenUpdating = False
                ' Declared outside the Try so that Catch and Finally can tell whether a
                ' transaction and an original sheet exist yet.
                Dim t As Transaction = Nothing
                Dim activeSheet As Sheet = Nothing
                Try

                    ' Transaktion starten
                    t = mTransactionManager.StartTransaction(cd.ActiveDocument, My.Resources.Cmd_Delete_Name)

                    ' Gewünschten Testplan-Typ einstellen
                    TestplanTypeHandler.Instance.ActiveType = targetTestplanType
                    mApplication.StampHandler.UpdateStampCache()
                    mApplication.StampHandler.UpdateSketchedSymbolDefinitionCache()
                    mApplication.StampHandler.UpdateObjectCache()

                    ' Runs once with the target type active, before any sheet is visited, so all
                    ' copies are inserted after this deletion.
                    mStampHandler.DeleteAll()

                    ' Ursprüngliche aktive Seite merken
                    activeSheet = CType(cd.ActiveDocument, DrawingDocument).ActiveSheet


                    ' Each sheet is activated in turn because PageHelper.GetActivePage reads the
                    ' page from the application, not from s.
                    Dim sheets As List(Of Sheet) = SheetHandler.GetSheetList(CType(cd.ActiveDocument, DrawingDocument))

                    For Each s As Sheet In sheets
                        ' Gewünschten Testplan-Typ einstellen
                        TestplanTypeHandler.Instance.ActiveType = sourceTestplanType
                        Dim targetType As String = TestplanTypeHandler.Instance.ActiveType.Key

                        s.Activate()
                        ' Seiten-Nummer ermitteln
                        activePage = PageHelper.GetActivePage(mApplication.InventorApplication)

                        ' Testplan laden
                        Dim prj = mApplication.ProjectHandler.GetProject()

                        ' Bildliste laden
                        mApplication.StampHandler.UpdateStampCache()
                        mApplication.StampHandler.UpdateSketchedSymbolDefinitionCache()
                        mApplication.StampHandler.UpdateObjectCache

                        Dim copyInfos As New List(Of CopyInfo)

                        ' Bilder für Kopie suchen
                        For Each s1 As SketchedSymbol In s.SketchedSymbols
                            ' Only sketched symbols whose name starts with VDA_Stamp_, compared
                            ' without regard to case, are treated as stamps. Their TESTPLANTYPE
                            ' attribute must also equal the source key for them to be copied.
                            If s1.Name.ToUpper.StartsWith("VDA_Stamp_".ToUpper) Then
                                Dim stampType As String = AttributeHelper.GetStringValue("TESTPLANTYPE", s1)
                                If stampType = targetType Then

                                    imageNumber = AttributeHelper.GetIntValue("NUMBER", s1)
                                    ' Bild suchen
                                    Dim de = mApplication.StampHandler.GetDrawingElement(imageNumber, stampType)
                                    ' A missing drawing element is replaced by an empty one, so
                                    ' the stamp is still copied without a linked element.
                                    If de Is Nothing Then de = New DrawingElement

                                    Dim info As New CopyInfo
                                    info.DrawingElement = de

                                    ' With activePage -1 the test step is matched by number alone;
                                    ' otherwise number and page must both match. For example, a
                                    ' stamp with NUMBER 7 on page 2 needs a step with Number 7 and
                                    ' Page 2.
                                    If activePage = -1 Then
                                        info.TestStep = prj.TestSteps.FirstOrDefault(Function(t1) t1.Number = imageNumber)
                                    Else
                                        info.TestStep = prj.TestSteps.FirstOrDefault(Function(t1) t1.Number = imageNumber AndAlso t1.Page = activePage)
                                    End If

                                    ' Stamps that have no matching test step in the source project
                                    ' are skipped.
                                    If info.TestStep IsNot Nothing Then copyInfos.Add(info)

                                End If
                            End If
                        Next

                        ' The target type is active before copying, so CopyTestStep and
                        ' InsertStamp work against the target, with the caches refreshed to match.
                        TestplanTypeHandler.Instance.ActiveType = targetTestplanType
                        targetType = TestplanTypeHandler.Instance.ActiveType.Key
                        mApplication.StampHandler.UpdateStampCache()
                        mApplication.StampHandler.UpdateSketchedSymbolDefinitionCache()
                        mApplication.StampHandler.UpdateObjectCache()

                        ' Bilder kopieren
                        For Each i As CopyInfo In copyInfos
                            ' Neuen TestStep anlegen an aktuellen TestStep kopieren
                            Dim ts = mApplication.ProjectHandler.CopyTestStep(i.TestStep)

                            ' Bild kopieren
                            mApplication.StampHandler.InsertStamp(ts, i.DrawingElement)
                        Next
                    Next

                    ' Project parameters are copied only when the dialog asks for it. The target
                    ' list is emptied first, so it ends up holding exactly the source's
                    ' parameters, each passed through Copy.
                    If p.CopyProjectParameter Then
                        Dim sourcePrj = mApplication.ProjectHandler.GetProject(sourceTestplanType.Key)
                        Dim targetPrj = mApplication.ProjectHandler.GetProject(targetTestplanType.Key)
                        targetPrj.ProjectParameters.Clear()
                        targetPrj.ProjectParameters.AddRange(sourcePrj.ProjectParameters.Select(Function(p1) p1.Copy).ToArray)
                        mApplication.ProjectHandler.SaveProject(targetPrj, targetTestplanType.Key)
                    End If

                Catch
                    ' The transaction is aborted and set to Nothing so the Finally block does not
                    ' also End it; the exception is then rethrown to the caller.
                    If t IsNot Nothing Then
                        t.Abort()
                        t = Nothing
                    End If
                    Throw
                Finally
                    ' Testplan-Typ wieder auf Ursprungswert zurücksetzen
                    TestplanTypeHandler.Instance.ActiveType = activeTestplanType

                    ' Zuletzt aktive Seite wieder aktivieren
                    If activeSheet IsNot Nothing Then activeSheet.Activate()

                    ' Transaktion beenden
                    If t IsNot Nothing Then t.End()

                    ' Aktualisierung des Bildschirms wieder freigeben
                    cd.ScreenUpdating = True
                End Try
            End If
        End Using
    End Sub

End Class
