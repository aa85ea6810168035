''' <summary>
''' Builds and holds, for the lifetime of the add-in, the Inventor application, the file-property,
''' stamp, export and project handlers, and the license manager, each exposed as a read-only
''' property. The constructor first sets shared PasswordHash sizes and the iteration count, then
''' creates the handlers in dependency order and initialises licensing last. The two events let
''' other code tell listeners that a file was upgraded or options changed.
''' </summary>
Public Class AddInApplication
    Public Sub New(inventorApplication As Inventor.Application)
        _InventorApplication = inventorApplication

        Talratra.Security.PasswordHash.HASH_BYTE_SIZE = 24
        Talratra.Security.PasswordHash.SALT_BYTE_SIZE = 24
        Talratra.Security.PasswordHash.PBKDF2_ITERATIONS = 10000

        _FilePropertyHandler = New FilePropertyHandler(InventorApplication)
        ' Relies on _FilePropertyHandler being assigned just above; swapping these lines would
        ' pass Nothing.
        _StampHandler = New StampHandler(InventorApplication, FilePropertyHandler)
        ' Receives this object mid-construction, so ProjectHandler and LicenseManager are still
        ' Nothing at this point.
        _ExportHandler = New ExportHandler(Me)
        _ProjectHandler = New ProjectHandler(InventorApplication)

        _LicenseManager = New Norverio.Common.LicenseManager(SettingsHandler.GetHandler.LicenseSettings)
        LicenseManager.Init()
    End Sub

    Private _InventorApplication As Inventor.Application
    ReadOnly Property InventorApplication As Inventor.Application
        Get
            Return _InventorApplication
        End Get
    End Property

    Private _FilePropertyHandler As FilePropertyHandler
    ReadOnly Property FilePropertyHandler As FilePropertyHandler
        Get
            Return _FilePropertyHandler
        End Get
    End Property

    Private _StampHandler As StampHandler
    ReadOnly Property StampHandler As StampHandler
        Get
            Return _StampHandler
        End Get
    End Property

    Private _ExportHandler As ExportHandler
    ReadOnly Property ExportHandler As ExportHandler
        Get
            Return _ExportHandler
        End Get
    End Property

    Private _ProjectHandler As ProjectHandler
    ReadOnly Property ProjectHandler As ProjectHandler
        Get
            Return _ProjectHandler
        End Get
    End Property

    Private _LicenseManager As Norverio.Common.LicenseManager
    ReadOnly Property LicenseManager As Norverio.Common.LicenseManager
        Get
            Return _LicenseManager
        End Get
    End Property

    Public Event FileUpgraded()

    ''' <summary>
    ''' The Do methods let code outside this class raise its events.
    ''' </summary>
    Public Sub DoFileUpgraded()
        RaiseEvent FileUpgraded()
    End Sub

    Public Event OptionsChanged()

    Public Sub DoOptionsChanged()
        RaiseEvent OptionsChanged()
    End Sub
End Class
