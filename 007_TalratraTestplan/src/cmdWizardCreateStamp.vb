' Runs the wizard that inserts stamps into the active drawing. Every insert happens inside one
' main transaction, which is opened when the command starts. A checkpoint is set before each
' insert, so UndoCommand can roll back the stamps one at a time, newest first. Selection and mouse
' events keep the current entity and the last click position and pass the entity to the wizard
' form. ExecuteCommand stamps either that entity or, for a free dimension, a value typed into the
' form. Closing the form ends the transaction when the result is OK and aborts it otherwise, then
' stops the command.
Imports System.Reflection
Imports Inventor
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.TestStep

Friend Class cmdWizardCreateStamp
    Inherits Command

    Private mStampHandler As StampHandler

    ''' <summary>
    ''' Holds the first item that was just selected, or the cell under the click when a custom table
    ''' was picked. It is Nothing when nothing is selected, and ExecuteCommand then takes the
    ''' free-dimension path.
    ''' </summary>
    Private mCurrentEntity As Object
    ''' <summary>
    ''' Checkpoints in the order the stamps were inserted. UndoCommand removes them from the end.
    ''' </summary>
    Private mCheckPointList As List(Of CheckPoint)

    Private mMainTransaction As Transaction
    Private WithEvents dlgWizard As frmWizard
    ''' <summary>
    ''' The model position of the last mouse click, used to place free-dimension stamps. It stays
    ''' Nothing until the first click.
    ''' </summary>
    Private mMouseClickPosition As Inventor.Point


    Public Sub New(ByVal StampHandler As StampHandler)
        mStampHandler = StampHandler
    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As NameValueMap)
        ' Running the command again while it is open aborts the open transaction, which discards
        ' every stamp of that session, before a fresh start.
        If mCommandIsRunning = True Then
            mMainTransaction.Abort()
            CType(cd.ActiveDocument, Document).Update()
            StopCommand()
        End If
        StartCommand()
    End Sub

    Public Overrides Sub StartCommand()
        MyBase.StartCommand()

        ' The transaction is opened before the caches are updated and before any insert, so every
        ' change of the session can be kept or discarded as a whole.
        mMainTransaction = mTransactionManager.StartTransaction(cd.ActiveDocument, My.Resources.Cmd_WizardCreateStamp_Name)

        mStampHandler.UpdateSketchedSymbolDefinitionCache()

        SubscribeToEvent(Interaction.InteractionTypeEnum.kSelection)
        SubscribeToEvent(Interaction.InteractionTypeEnum.kMouse)


        mCheckPointList = New List(Of CheckPoint)

        dlgWizard = New frmWizard()
        If (dlgWizard IsNot Nothing) Then
            dlgWizard.Init(Me)

            dlgWizard.Activate()
            dlgWizard.ShowInTaskbar = True
            dlgWizard.Show()
        End If
    End Sub

    Public Overrides Sub ExecuteCommand()
        If Not mCurrentEntity Is Nothing Then
            Dim StampEntity = New DrawingElement(mCurrentEntity)
            ' The checkpoint is set before the insert, so going back to it removes this stamp and
            ' keeps the earlier ones.
            Dim CheckPoint = mTransactionManager.SetCheckPoint()

            mCheckPointList.Add(CheckPoint)

            mStampHandler.UpdateStampCache()

            Dim Name As String = dlgWizard.CustomDimensionName
            mStampHandler.InsertStamp(StampEntity, True, Name, -1)
        Else
            If Not dlgWizard Is Nothing Then
                Dim dimInfo As DimensionInfo = dlgWizard.CurrentDimensionInfo

                ' A free dimension needs no drawing entity: the stamp carries the value typed into
                ' the wizard.
                If (Not dimInfo Is Nothing AndAlso dimInfo.Free) Then
                    Dim CheckPoint = mTransactionManager.SetCheckPoint()

                    mCheckPointList.Add(CheckPoint)

                    mStampHandler.UpdateStampCache()
                    Dim Name As String = dlgWizard.CustomDimensionName
                    Dim Value As String = ""

                    If dlgWizard.CurrentDimensionInfo.Free Then
                        Value = dlgWizard.CustomDimensionValue
                    End If

                    Dim StampEntity As DrawingElement =
                        New DrawingElement()

                    StampEntity.Value = Value
                    mStampHandler.InsertStamp(StampEntity, True, Name, EnumTestStepType.Value)

                    Dim PointData As Double() = New Double(2) {}
                    Try
                        ' A stamp is moved to the last click only when the first item in the
                        ' selection set is a sketched symbol. Any error, such as a missing click
                        ' position, is swallowed, and the inserted stamp then stays where it was
                        ' put.
                        mMouseClickPosition.GetPointData(PointData)
                        If (CType(cd.ActiveDocument, Document).SelectSet.Count > 0) Then
                            Dim entity = CType(cd.ActiveDocument, Document).SelectSet.Item(1)
                            If (CInt(entity.Type) = ObjectTypeEnum.kSketchedSymbolObject) Then
                                Dim symbol As SketchedSymbol = CType(entity, SketchedSymbol)
                                symbol.Position = cd.TransientGeometry.CreatePoint2d(PointData(0), PointData(1))
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
        End If
    End Sub

    Public Sub UndoCommand()
        ' With no checkpoints left, nothing happens. Each call rolls back one insert.
        If (mCheckPointList.Count > 0) Then
            Dim cp = mCheckPointList.Item(mCheckPointList.Count - 1)
            mTransactionManager.GoToCheckPoint(cp)
            CType(cd.ActiveDocument, Document).Update()
            mCheckPointList.Remove(cp)
        End If
    End Sub

    Public Overrides Sub StopCommand()
        dlgWizard.Hide()
        dlgWizard.Dispose()
        dlgWizard = Nothing
        MyBase.StopCommand()
    End Sub

    Public Overrides Sub EnableInteraction()
        MyBase.EnableInteraction()
        ' The selection filter is cleared, so any entity can be pre-selected. OnPreSelect then
        ' decides which ones are highlighted.
        mSelectEvents.ClearSelectionFilter()
        mSelectEvents.ResetSelections()

        ce.SetCursor(CType(47623, CursorTypeEnum), Missing.Value, Missing.Value)
    End Sub

    Public Overrides Sub DisableInteraction()
        MyBase.DisableInteraction()

        ce.SetCursor(CType(47621, CursorTypeEnum), Missing.Value, Missing.Value)
        ce.StatusBarText = String.Empty
    End Sub

    Public Overrides Sub OnMouseClick(ByVal buttonType As MouseButtonEnum, ByVal shiftKeys As ShiftStateEnum, ByVal modelPosition As Inventor.Point, ByVal viewPosition As Inventor.Point2d, ByVal view As Inventor.View)
        MyBase.OnMouseClick(buttonType, shiftKeys, modelPosition, viewPosition, view)
        mMouseClickPosition = modelPosition
    End Sub


    Public Overrides Sub OnPreSelect(ByVal preSelectEntity As Object, ByRef doHighlight As Boolean, ByVal morePreSelectEntities As Inventor.ObjectCollection, ByVal selectionDevice As Inventor.SelectionDeviceEnum, ByVal modelPosition As Inventor.Point, ByVal viewPosition As Inventor.Point2d, ByVal view As Inventor.View)
        ' Highlighting is off by default. It turns on only while the wizard shows a dimension that
        ' is not free and the entity is one of the listed drawing types.
        doHighlight = False
        If Not dlgWizard Is Nothing Then
            Dim dimInfo As DimensionInfo = dlgWizard.CurrentDimensionInfo

            If (Not dimInfo Is Nothing AndAlso Not dimInfo.Free) Then
                If (TypeOf preSelectEntity Is DrawingDimension) OrElse
                    (TypeOf preSelectEntity Is DrawingNote) OrElse
                    (TypeOf preSelectEntity Is FeatureControlFrame) OrElse
                    (TypeOf preSelectEntity Is SurfaceTextureSymbol) OrElse
                    (TypeOf preSelectEntity Is Sketch) OrElse
                    (TypeOf preSelectEntity Is SketchedSymbol) OrElse
                    (TypeOf preSelectEntity Is CustomTable) Then

                    doHighlight = True
                End If
            End If
        End If
    End Sub

    Public Overrides Sub OnSelect(ByVal justSelectedEntities As Inventor.ObjectsEnumerator, ByVal selectionDevice As Inventor.SelectionDeviceEnum, ByVal modelPosition As Inventor.Point, ByVal viewPosition As Inventor.Point2d, ByVal view As Inventor.View)
        If Not dlgWizard Is Nothing Then
            mCurrentEntity = Nothing

            If (justSelectedEntities.Count > 0) Then
                mCurrentEntity = justSelectedEntities.Item(1)
            End If

            ' For a custom table, the cell under the click replaces the table, so the wizard and
            ' ExecuteCommand work with the single cell.
            If TypeOf mCurrentEntity Is CustomTable Then
                Dim CustomTable = CType(mCurrentEntity, CustomTable)
                Dim Table = New Table(CustomTable)
                Dim Cell = Table.GetCellByPosition(modelPosition.X, modelPosition.Y)
                mCurrentEntity = Cell
            End If

            dlgWizard.EntitySelected(mCurrentEntity)
            ' The form is brought to the front again after the click in the drawing.
            dlgWizard.BringToFront()
        End If
    End Sub

    Public Overrides Sub OnUnSelect(ByVal unSelectedEntities As Inventor.ObjectsEnumerator, ByVal selectionDevice As Inventor.SelectionDeviceEnum, ByVal modelPosition As Inventor.Point, ByVal viewPosition As Inventor.Point2d, ByVal view As Inventor.View)
        ' Clearing the entity here means the next ExecuteCommand uses the free-dimension path.
        mCurrentEntity = Nothing
        dlgWizard.EntitySelected(mCurrentEntity)
    End Sub


    Private Sub dlgWizard_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles dlgWizard.FormClosed
        ' Ending the transaction keeps all stamps inserted in this session. Any other close aborts
        ' it and rolls them all back.
        If dlgWizard.DialogResult = DialogResult.OK Then
            mMainTransaction.End()
        Else
            mMainTransaction.Abort()
            CType(cd.ActiveDocument, Document).Update()
        End If
        StopCommand()
    End Sub

End Class
