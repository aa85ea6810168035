' Inserts a free stamp of type Value and lets the user move it to a clicked point before the
' transaction closes. ExecuteCommand and the two event handlers share EndCommand: the method pumps
' messages until a handler sets it, then stops the interaction events and ends the transaction
' that holds both the insert and the move.
Imports Inventor

Friend Class cmdCreateFreeStampValue
    Inherits Command
    Private mStampHandler As StampHandler
    Private WithEvents mInteractionEvents As InteractionEvents

    Private WithEvents mMouseEvents As MouseEvents

    Private EndCommand As Boolean

    Public Sub New(ByVal StampHandler As StampHandler)
        MyBase.new()
        Me.mStampHandler = StampHandler
    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(Context As NameValueMap)
        Me.ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        Dim elm As New DrawingElement

        ' Takes no action while the current transaction is the stamp wizard's.
        If mTransactionManager.CurrentTransaction.DisplayName = My.Resources.Cmd_WizardCreateStamp_Name Then Exit Sub

        Dim t As Transaction = mTransactionManager.StartTransaction(cd.ActiveDocument, My.Resources.Cmd_CreateIndependentStampValue_Name)
        ' Both caches are refreshed inside the new transaction, right before InsertStamp.
        mStampHandler.UpdateStampCache()
        mStampHandler.UpdateSketchedSymbolDefinitionCache()

        ' An empty DrawingElement is passed, so no selected drawing item is involved; the
        ' selection this call leaves behind decides whether the move phase runs.
        mStampHandler.InsertStamp(elm, False, Common.TestStep.EnumTestStepType.Value)

        If cd.ActiveDocument.SelectSet.Count > 0 Then
            mInteractionEvents = cd.CommandManager.CreateInteractionEvents
            mMouseEvents = mInteractionEvents.MouseEvents
            mMouseEvents.MouseMoveEnabled = True
            mInteractionEvents.Start()
            EndCommand = False
            ' Pumps messages until the click or terminate handler sets EndCommand, keeping the transaction open
            ' so insert and move form one step.
            Do
                System.Windows.Forms.Application.DoEvents()
            Loop Until EndCommand = True
            mInteractionEvents.Stop()
        End If
        t.End()
    End Sub

    ''' <summary>
    ''' GetPointData fills a three-slot array with x, y and z. Errors while moving are swallowed,
    ''' and the wait ends regardless.
    ''' </summary>
    Private Sub mMouseEvents_OnMouseClick(ByVal Button As MouseButtonEnum, ByVal ShiftKeys As ShiftStateEnum, ByVal ModelPosition As Point, ByVal ViewPosition As Point2d, ByVal View As View) Handles mMouseEvents.OnMouseClick
        Dim dblPos As Double() = New Double(2) {}

        Try
            ' Koordinaten des Klicks merken
            ModelPosition.GetPointData(dblPos)
            If cd.ActiveDocument.SelectSet.Count > 0 Then
                Dim x = cd.ActiveDocument.SelectSet.Item(1)
                If CInt(x.Type) = ObjectTypeEnum.kSketchedSymbolObject Then
                    Dim wt As SketchedSymbol = x
                    Dim tg As TransientGeometry = cd.TransientGeometry
                    wt.Position = tg.CreatePoint2d(dblPos(0), dblPos(1))
                End If
            End If
        Catch ex As Exception

        End Try
        EndCommand = True
    End Sub

    ''' <summary>
    ''' Ends the wait when the interaction stops without a click.
    ''' </summary>
    Private Sub mInteractionEvents_OnTerminate() Handles mInteractionEvents.OnTerminate
        EndCommand = True
    End Sub

End Class
