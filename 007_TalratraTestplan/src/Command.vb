Imports Inventor

''' <summary>
''' Base of the ribbon commands: creates the command's button definition, hands its OnExecute on,
''' and runs an interaction (selection and mouse events) while a command is started.
''' </summary>
Friend MustInherit Class Command

    ''' <summary>
    ''' Kinds of interaction events a started command can subscribe to.
    ''' </summary>
    Protected Class Interaction
        ''' <summary>
        ''' kSelection subscribes the three selection handlers (select, unselect, preselect); kMouse
        ''' subscribes only the mouse-click handler.
        ''' </summary>
        Public Enum InteractionTypeEnum
            kSelection
            kMouse
        End Enum
    End Class

    ''' <summary>
    ''' Holds the application given to CreateButton, so CreateButton must run before StartCommand,
    ''' which creates the interaction through it.
    ''' </summary>
    Protected cd As Inventor.Application
    Protected mTransactionManager As TransactionManager
    ''' <summary>
    ''' Interaction of the current start; Nothing until StartCommand, and every later event object
    ''' is taken from it.
    ''' </summary>
    Protected ce As InteractionEvents
    Protected mSelectEvents As SelectEvents
    Private mMouseEvents As MouseEvents
    ''' <summary>
    ''' Set by StartCommand and cleared by StopCommand, so derived commands can tell whether an
    ''' interaction is under way.
    ''' </summary>
    Protected mCommandIsRunning As Boolean = False

    ''' <summary>
    ''' WithEvents lets the Handles clause of mButtonDefinition_OnExecute hook the button as soon as
    ''' CreateButton assigns it.
    ''' </summary>
    Private WithEvents mButtonDefinition As ButtonDefinition

    ''' <summary>
    ''' Nothing until CreateButton has run.
    ''' </summary>
    Public ReadOnly Property ButtonDefinition As ButtonDefinition
        Get
            Return mButtonDefinition
        End Get
    End Property

    ''' <summary>
    ''' Creates the button definition on the application. The icons are converted to pictures;
    ''' Nothing leaves the icon empty.
    ''' </summary>
    Public Sub CreateButton(ByVal Application As Inventor.Application, ByVal UseLargeIcon As Boolean, ByVal DisplayName As String,
                            ByVal InternalName As String, ByVal Classification As CommandTypesEnum, ByVal ClientId As String,
                            ByVal DescriptionText As String, ByVal ToolTipText As String, ByVal StandardIcon As Icon,
                            ByVal LargeIcon As Icon, ByVal ButtonDisplay As ButtonDisplayEnum)
        ' The application is stored first because the next two lines reach the transaction and
        ' command managers through it.
        cd = Application
        mTransactionManager = cd.TransactionManager
        mButtonDefinition = cd.CommandManager.ControlDefinitions.AddButtonDefinition(DisplayName, InternalName, Classification,
            ClientId, DescriptionText, ToolTipText, ToPicture(StandardIcon), ToPicture(LargeIcon), ButtonDisplay)
    End Sub

    ''' <summary>
    ''' Nothing stays Nothing, so a missing icon leaves that slot empty in AddButtonDefinition.
    ''' </summary>
    Private Shared Function ToPicture(ByVal Image As Icon) As Object
        If Image Is Nothing Then Return Nothing
        Try
            Return ImageConverter.GetIPictureDispFromImage(Image)
        Catch ex As NotImplementedException
            ' Without OLE pictures (Mono) the icon itself is handed on.
            Return Image
        End Try
    End Function

    ''' <summary>
    ''' The private handler is what WithEvents binds; it only passes the event on, so derived
    ''' classes override the protected method instead.
    ''' </summary>
    Private Sub mButtonDefinition_OnExecute(ByVal Context As NameValueMap) Handles mButtonDefinition.OnExecute
        ButtonDefinition_OnExecute(Context)
    End Sub

    ''' <summary>
    ''' By default the Context is ignored; override this to read it, or override ExecuteCommand for
    ''' the plain case.
    ''' </summary>
    Protected Overridable Sub ButtonDefinition_OnExecute(ByVal Context As NameValueMap)
        ExecuteCommand()
    End Sub

    ''' <summary>
    ''' Empty by default; it can also be called directly without going through the button.
    ''' </summary>
    Public Overridable Sub ExecuteCommand()
    End Sub

    ''' <summary>
    ''' Creates the interaction; events are added with SubscribeToEvent and received once
    ''' EnableInteraction starts it.
    ''' </summary>
    Public Overridable Sub StartCommand()
        ' Each start creates a fresh interaction, and the selection and mouse event objects are
        ' read from it. SubscribeToEvent and EnableInteraction must therefore come after this
        ' call, since the fields they use are Nothing before it.
        ce = cd.CommandManager.CreateInteractionEvents
        mSelectEvents = ce.SelectEvents
        mMouseEvents = ce.MouseEvents
        mCommandIsRunning = True
    End Sub

    Public Overridable Sub StopCommand()
        ' A command that was never started has no interaction, so only the running flag is reset.
        If ce IsNot Nothing Then
            DisableInteraction()
            ' Both kinds of handler are removed regardless of which were subscribed.
            RemoveHandler mSelectEvents.OnSelect, AddressOf SelectEvents_OnSelect
            RemoveHandler mSelectEvents.OnUnSelect, AddressOf SelectEvents_OnUnSelect
            RemoveHandler mSelectEvents.OnPreSelect, AddressOf SelectEvents_OnPreSelect
            RemoveHandler mMouseEvents.OnMouseClick, AddressOf MouseEvents_OnMouseClick
        End If
        mCommandIsRunning = False
    End Sub

    ''' <summary>
    ''' Call it after StartCommand and before EnableInteraction, once per kind; each call adds a
    ''' further handler.
    ''' </summary>
    Protected Sub SubscribeToEvent(ByVal InteractionType As Interaction.InteractionTypeEnum)
        Select Case InteractionType
            Case Interaction.InteractionTypeEnum.kSelection
                AddHandler mSelectEvents.OnSelect, AddressOf SelectEvents_OnSelect
                AddHandler mSelectEvents.OnUnSelect, AddressOf SelectEvents_OnUnSelect
                AddHandler mSelectEvents.OnPreSelect, AddressOf SelectEvents_OnPreSelect
            Case Interaction.InteractionTypeEnum.kMouse
                AddHandler mMouseEvents.OnMouseClick, AddressOf MouseEvents_OnMouseClick
        End Select
    End Sub

    ''' <summary>
    ''' Subscribed events arrive only once the interaction has been started here.
    ''' </summary>
    Public Overridable Sub EnableInteraction()
        ce.Start()
    End Sub

    ''' <summary>
    ''' Called from StopCommand before the handlers are removed.
    ''' </summary>
    Public Overridable Sub DisableInteraction()
        ce.Stop()
    End Sub

    ''' <summary>
    ''' The private forwarders are the delegates that AddHandler and RemoveHandler pair up; the
    ''' public overridables receive the calls.
    ''' </summary>
    Private Sub MouseEvents_OnMouseClick(ByVal Button As MouseButtonEnum, ByVal ShiftKeys As ShiftStateEnum, ByVal ModelPosition As Point,
                                         ByVal ViewPosition As Point2d, ByVal View As View)
        OnMouseClick(Button, ShiftKeys, ModelPosition, ViewPosition, View)
    End Sub

    Private Sub SelectEvents_OnSelect(ByVal JustSelectedEntities As ObjectsEnumerator, ByVal SelectionDevice As SelectionDeviceEnum,
                                      ByVal ModelPosition As Point, ByVal ViewPosition As Point2d, ByVal View As View)
        OnSelect(JustSelectedEntities, SelectionDevice, ModelPosition, ViewPosition, View)
    End Sub

    Private Sub SelectEvents_OnUnSelect(ByVal UnSelectedEntities As ObjectsEnumerator, ByVal SelectionDevice As SelectionDeviceEnum,
                                        ByVal ModelPosition As Point, ByVal ViewPosition As Point2d, ByVal View As View)
        OnUnSelect(UnSelectedEntities, SelectionDevice, ModelPosition, ViewPosition, View)
    End Sub

    ''' <summary>
    ''' The event passes its arguments by reference, but OnPreSelect takes only doHighlight ByRef.
    ''' An override can therefore switch highlighting for the preselected entity, while assigning
    ''' new objects to the entity parameters never reaches the event.
    ''' </summary>
    Private Sub SelectEvents_OnPreSelect(ByRef PreSelectEntity As Object, ByRef DoHighlight As Boolean,
                                         ByRef MorePreSelectEntities As ObjectCollection, ByVal SelectionDevice As SelectionDeviceEnum,
                                         ByVal ModelPosition As Point, ByVal ViewPosition As Point2d, ByVal View As View)
        OnPreSelect(PreSelectEntity, DoHighlight, MorePreSelectEntities, SelectionDevice, ModelPosition, ViewPosition, View)
    End Sub

    ''' <summary>
    ''' Empty defaults, called only for the kinds subscribed with SubscribeToEvent.
    ''' </summary>
    Public Overridable Sub OnMouseClick(ByVal buttonType As MouseButtonEnum, ByVal shiftKeys As ShiftStateEnum, ByVal modelPosition As Point,
                                        ByVal viewPosition As Point2d, ByVal view As View)
    End Sub

    Public Overridable Sub OnSelect(ByVal justSelectedEntities As ObjectsEnumerator, ByVal selectionDevice As SelectionDeviceEnum,
                                    ByVal modelPosition As Point, ByVal viewPosition As Point2d, ByVal view As View)
    End Sub

    Public Overridable Sub OnUnSelect(ByVal unSelectedEntities As ObjectsEnumerator, ByVal selectionDevice As SelectionDeviceEnum,
                                      ByVal modelPosition As Point, ByVal viewPosition As Point2d, ByVal view As View)
    End Sub

    Public Overridable Sub OnPreSelect(ByVal preSelectEntity As Object, ByRef doHighlight As Boolean,
                                       ByVal morePreSelectEntities As ObjectCollection, ByVal selectionDevice As SelectionDeviceEnum,
                                       ByVal modelPosition As Point, ByVal viewPosition As Point2d, ByVal view As View)
    End Sub

End Class
