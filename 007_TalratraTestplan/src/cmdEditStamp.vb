' Defines an Inventor command that edits the test step behind a selected stamp symbol on a
' drawing. ExecuteCommand takes the first selected object and accepts only a sketched symbol whose
' name starts with VDA_Stamp_, compared case-insensitively, and whose TESTPLANTYPE attribute
' equals the active testplan type. It finds the test step by the symbol's NUMBER attribute and
' saves the symbol's current position to that step. It then opens the edit form, and on OK saves
' the step and renumbers and refreshes stamps through the stamp handler.
Imports System.Windows.Forms
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Common.TestStep

Class cmdEditStamp
    Inherits Command
    Private mApplication As AddInApplication
    Private mFormSettingsHandler As Common.Forms.SettingsHandler

    Public Sub New(ByVal addInApplication As AddInApplication, CLSID As String)
        mApplication = addInApplication
        mFormSettingsHandler = SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")

        CreateButton(mApplication.InventorApplication,
                     False,
                     My.Resources.Cmd_Edit_Name,
                     "TALRATRA:InventorTestplanAutomation:CmdEditStamp",
                     Inventor.CommandTypesEnum.kShapeEditCmdType,
                     CLSID,
                     My.Resources.Cmd_Edit_Description,
                     My.Resources.Cmd_Edit_Description,
                     My.Resources.VDA_Edit,
                     My.Resources.VDA_Edit32,
                     Inventor.ButtonDisplayEnum.kDisplayTextInLearningMode)
    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        Dim activeSelectSet As Inventor.SelectSet = CType(mApplication.InventorApplication.ActiveDocument, Inventor.Document).SelectSet
        ' Only the first item of a multiple selection is used; an empty selection does nothing.
        If activeSelectSet.Count > 0 Then
            Dim selectedObject As Object = activeSelectSet.Item(1)

            Dim testplanType As String = TestplanTypeHandler.Instance.ActiveType.Key

            If TypeOf selectedObject Is Inventor.SketchedSymbol Then

                ' The stamp handler's symbol definition cache is refreshed before the selected
                ' symbol is read.
                mApplication.StampHandler.UpdateSketchedSymbolDefinitionCache()

                Dim mSketchedSymbol As Inventor.SketchedSymbol = selectedObject
                If mSketchedSymbol.Name.ToUpper.StartsWith("VDA_Stamp_".ToUpper) Then
                    Dim stampType As String = AttributeHelper.GetStringValue("TESTPLANTYPE", mSketchedSymbol)

                    ' A stamp of another testplan type is rejected with a warning and the command
                    ' stops.
                    If stampType <> testplanType Then
                        MessageBox.Show(My.Resources.Msg_EditStamp_WrongType, My.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If


                    Dim mProject As Common.Project.Project = mApplication.ProjectHandler.GetProject

                    Dim oldNumber As Integer = AttributeHelper.GetIntValue("NUMBER", mSketchedSymbol)

                    Dim page As Integer = PageHelper.GetActivePage(mApplication.InventorApplication)
                    Dim testStep As TestStepBase

                    Dim drwElement As DrawingElement = mApplication.StampHandler.GetDrawingElement(oldNumber, stampType)

                    ' A new empty DrawingElement is used when the stamp handler finds none for
                    ' this number and type.
                    If drwElement Is Nothing Then
                        drwElement = New DrawingElement()
                    End If

                    ' A page of -1 matches the step by number alone; otherwise number and page
                    ' must both match, so a step with the same number on another page is not
                    ' picked.
                    If page = -1 Then
                        testStep = mProject.TestSteps.FirstOrDefault(Function(t) t.Number = oldNumber)
                    Else
                        testStep = mProject.TestSteps.FirstOrDefault(Function(t) t.Number = oldNumber AndAlso t.Page = page)
                    End If

                    Dim newPosition As Inventor.Point2d = mSketchedSymbol.Position

                    If testStep IsNot Nothing Then
                        ' The symbol may have been moved, so its current position is saved first,
                        ' scaled by 10 into the stored point; for example X 1.5 becomes 15.
                        testStep.StampPosition = New Common.PointD(newPosition.X * 10, newPosition.Y * 10)
                        mApplication.ProjectHandler.SaveTestStep(testStep, mProject)
                    Else
                        ' Without a matching step there is nothing to edit and the command ends
                        ' without a message.
                        Return
                    End If

                    '*** Display editFormTestStep.
                    Dim testStepToEdit As TestStepBase = mApplication.ProjectHandler.CreateTestStep(drwElement,
                                                                                                    testStep.Number,
                                                                                                    testStep.MultiValue,
                                                                                                    testStep.StampAngle,
                                                                                                    newPosition,
                                                                                                    testStep.Name,
                                                                                                    testStep.Page,
                                                                                                    testStep.TestStepType)

                    Dim settings As New EditTestStepSettings
                    settings.ShowRefreshButton = True
                    settings.AlwaysEnableCancelButton = True
                    settings.DisplayInsertMessage = True
                    ' The number field is editable unless the project handler reports number
                    ' changes as disabled for the active document.
                    settings.NumberFieldActive = Not mApplication.ProjectHandler.ChangeNumberDisabled(mApplication.InventorApplication.ActiveDocument)

                    Dim frmEditTestStep = New Common.frmEditTestStep(settings, mFormSettingsHandler)
                    frmEditTestStep.DisplayData(testStep, testStepToEdit, False, mProject)

                    If frmEditTestStep.ShowDialog() = DialogResult.OK Then
                        ' When the number changed, the edited stamp is parked at -1 while
                        ' IncremetStampNumbers runs with the new and old numbers, and only
                        ' afterwards gets its new number. The parking and final renumbering happen
                        ' even when the save returns False.
                        If oldNumber <> testStep.Number Then
                            mApplication.StampHandler.UpdateStampNumber(oldNumber, -1)
                        End If

                        If mApplication.ProjectHandler.SaveTestStep(testStep, mProject) Then
                            mApplication.StampHandler.IncremetStampNumbers(testStep.Number, oldNumber)
                        End If

                        If oldNumber <> testStep.Number Then
                            mApplication.StampHandler.UpdateStampNumber(-1, testStep.Number)
                        End If

                        ' Redraws the selected symbol with the final number and angle.
                        mApplication.StampHandler.RefreshStamp(mSketchedSymbol, testStep.Number, testStep.StampAngle, False)

                    End If
                End If
            End If
        End If

    End Sub

End Class
