Imports Inventor
Imports Talratra.Testplan.Common.TestplanTypes

Namespace Global.Talratra.Testplan
    ''' <summary>
    ''' The ApplicationAddInServer half of the add-in: Inventor calls Activate when it loads the
    ''' add-in and Deactivate when it unloads it.
    ''' </summary>
    Partial Public Class StandardAddInServer

        ''' <summary>
        ''' Creates the add-in application, checks the licence, builds the commands (and, the first
        ''' time, the ribbon) and subscribes to the user-interface and document events.
        ''' </summary>
        Public Sub Activate(AddInSiteObject As ApplicationAddInSite, FirstTime As Boolean) Implements ApplicationAddInServer.Activate
            mInventorApplication = AddInSiteObject.Application
            mAddInCLSIDString = AddInGuid(Me.GetType())
            ' The point conversions of CommonExtensions create their points through it.
            CommonExtensions.Geometry = mInventorApplication.TransientGeometry

            mAddInApplication = New AddInApplication(mInventorApplication)
            AddHandler mAddInApplication.OptionsChanged, AddressOf OptionsChanged
            AddHandler mAddInApplication.FileUpgraded, AddressOf FileUpgraded

            ' Stamp symbols are named VDA_Stamp_ + type key + angle; the style of the active type's
            ' stamps is tracked by the add-in's own class.
            TestplanTypeHandler.StampName = "VDA_Stamp_"
            TestplanTypeHandler.Instance.StyleTracker = New StyleTracker(TestplanTypeHandler.Instance.ActiveType)

            RegisteredVersion = CheckLicense()

            CreateCommands(FirstTime)

            mUserInterfaceEvents = mInventorApplication.UserInterfaceManager.UserInterfaceEvents
            AddHandler mUserInterfaceEvents.OnEnvironmentChange, AddressOf UserInterfaceEvents_OnEnvironmentChange

            mApplicationEvents = mInventorApplication.ApplicationEvents
            AddHandler mApplicationEvents.OnActivateDocument, AddressOf ApplicationEvents_OnActivateDocument
            SetActiveDocument(mInventorApplication.ActiveDocument)
        End Sub

        ''' <summary>
        ''' Unsubscribes from the events and gives a licence taken from the server back.
        ''' </summary>
        Public Sub Deactivate() Implements ApplicationAddInServer.Deactivate
            If mUserInterfaceEvents IsNot Nothing Then
                RemoveHandler mUserInterfaceEvents.OnEnvironmentChange, AddressOf UserInterfaceEvents_OnEnvironmentChange
            End If
            If mApplicationEvents IsNot Nothing Then
                RemoveHandler mApplicationEvents.OnActivateDocument, AddressOf ApplicationEvents_OnActivateDocument
            End If
            SetActiveDocument(Nothing)

            If mAddInApplication IsNot Nothing Then
                If RegisteredVersion Then mAddInApplication.LicenseManager.ReturnLicence()
                mAddInApplication.LicenseManager.Close()
            End If
            mAddInApplication = Nothing
            mInventorApplication = Nothing
        End Sub

        Private Sub ApplicationEvents_OnActivateDocument(DocumentObject As Document, BeforeOrAfter As EventTimingEnum,
                                                         Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
            If BeforeOrAfter = EventTimingEnum.kAfter Then SetActiveDocument(DocumentObject)
        End Sub

        ''' <summary>
        ''' The document events follow the active document; a drawing's stamps and stamped objects
        ''' are looked up anew.
        ''' </summary>
        Private Sub SetActiveDocument(Document As Document)
            If mDocumentEvents IsNot Nothing Then
                RemoveHandler mDocumentEvents.OnChangeSelectSet, AddressOf DocumentEvents_OnChangeSelectSet
                RemoveHandler mDocumentEvents.OnDelete, AddressOf DocumentEvents_OnDelete
                RemoveHandler mDocumentEvents.OnChange, AddressOf DocumentEvents_OnChange
            End If
            mActiveDocument = Document
            mDocumentEvents = If(Document Is Nothing, Nothing, Document.DocumentEvents)
            If mDocumentEvents IsNot Nothing Then
                AddHandler mDocumentEvents.OnChangeSelectSet, AddressOf DocumentEvents_OnChangeSelectSet
                AddHandler mDocumentEvents.OnDelete, AddressOf DocumentEvents_OnDelete
                AddHandler mDocumentEvents.OnChange, AddressOf DocumentEvents_OnChange
            End If
            If TypeOf Document Is DrawingDocument Then
                mAddInApplication.StampHandler.UpdateStampCache()
                mAddInApplication.StampHandler.UpdateObjectCache()
            End If
        End Sub

    End Class
End Namespace
