' Options command. It builds the options dialog once, on first use, from a fixed set of option
' controls registered with a common OptionsHandler. Before later showings it refreshes the layer
' list of the test plan types page. Password checks from the dialog are answered against the hash
' stored in the settings. After the dialog closes, the stamp layer's visibility is stored, and the
' test plan style tracker is reset. The add-in is then told the options changed, and a restart
' hint is shown if the handler asks for one.
Imports Talratra.Testplan.Common
Imports System.Collections.Generic
Imports Inventor

Friend Class cmdOptions
    Inherits Command
    Private mStampHandler As StampHandler
    Dim uctOptionsCommon As uctOptionsCommon
    Dim uctOptionsLicense As Common.uctOptionsLicense
    Dim uctOptionsDialogs As uctOptionsDialogs
    Dim uctOptionsExport As uctOptionsExport
    Dim uctOptionsTestplanType As Common.uctOptionsTestplanTypes
    Dim uctOptionsProjectParameter As Common.uctOptionsProjectParameterDefinitions
    Dim uctOptionsExportMapping As Common.uctOptionsExportMapping
    Dim uctOptionsTables As Common.uctOptionsTables
    Dim uctOptionsJalnenorExportMappig As Common.uctOptionsJALNENORMapping
    Dim uctOptionsProperties As Common.uctOptionsProperties
    Dim uctOptionsCalculations As Common.uctOptionsCalculations
    Private mOptionsHandler As Common.OptionsHandler

    Private mAddInApplication As AddInApplication

    Sub New(ByVal AddInApplication As AddInApplication)
        MyBase.New()
        mAddInApplication = AddInApplication
        mStampHandler = mAddInApplication.StampHandler
    End Sub

    ''' <summary>
    ''' Runs only while mOptionsHandler is Nothing, so the controls and the event hooks are created
    ''' once per command instance.
    ''' </summary>
    Private Sub InitOptionsHandler()
        mOptionsHandler = New Common.OptionsHandler(SettingsHandler.GetHandler)
        AddHandler mOptionsHandler.CheckPassword, AddressOf OptionsHandler_CheckPassword
        AddHandler mOptionsHandler.RequestPasswordChange, AddressOf OptionsHandler_RequestPasswordChange

        uctOptionsCommon = New uctOptionsCommon(cd)
        uctOptionsCommon.Dock = DockStyle.Fill
        mOptionsHandler.RegisterControl(uctOptionsCommon)

        uctOptionsLicense = New Common.uctOptionsLicense
        uctOptionsLicense.Dock = DockStyle.Fill
        mOptionsHandler.RegisterControl(uctOptionsLicense)

        uctOptionsDialogs = New uctOptionsDialogs
        uctOptionsDialogs.Dock = DockStyle.Fill
        mOptionsHandler.RegisterControl(uctOptionsDialogs)

        uctOptionsExport = New uctOptionsExport(cd)
        uctOptionsExport.Dock = DockStyle.Fill
        mOptionsHandler.RegisterControl(uctOptionsExport)

        uctOptionsExportMapping = New Common.uctOptionsExportMapping
        uctOptionsExportMapping.Dock = DockStyle.Fill
        mOptionsHandler.RegisterControl(uctOptionsExportMapping)

        uctOptionsJalnenorExportMappig = New Common.uctOptionsJALNENORMapping
        uctOptionsJalnenorExportMappig.Dock = DockStyle.Fill
        mOptionsHandler.RegisterControl(uctOptionsJalnenorExportMappig)

        uctOptionsProperties = New Common.uctOptionsProperties
        uctOptionsProperties.Dock = DockStyle.Fill
        mOptionsHandler.RegisterControl(uctOptionsProperties)

        uctOptionsTestplanType = New Common.uctOptionsTestplanTypes()
        uctOptionsTestplanType.Dock = DockStyle.Fill
        ' GetLayerNames is called here, so the layer choice offered by this page comes from the
        ' document that is active when the dialog is first built.
        uctOptionsTestplanType.InitLayers(GetLayerNames)
        mOptionsHandler.RegisterControl(uctOptionsTestplanType)

        uctOptionsProjectParameter = New Common.uctOptionsProjectParameterDefinitions()
        uctOptionsProjectParameter.Dock = DockStyle.Fill
        mOptionsHandler.RegisterControl(uctOptionsProjectParameter)

        uctOptionsCalculations = New Common.uctOptionsCalculations()
        uctOptionsCalculations.Dock = DockStyle.Fill
        mOptionsHandler.RegisterControl(uctOptionsCalculations)

        uctOptionsTables = New Common.uctOptionsTables()
        uctOptionsTables.Dock = DockStyle.Fill
        mOptionsHandler.RegisterControl(uctOptionsTables)


    End Sub

    ''' <summary>
    ''' Answers the dialog's request through the ByRef Valid. The stored hash is replaced by a hash
    ''' of NewPassword only when OldPassword matches the current hash; otherwise the settings stay
    ''' unchanged and Valid is False.
    ''' </summary>
    Private Sub OptionsHandler_RequestPasswordChange(OldPassword As String, NewPassword As String, ByRef Valid As Boolean)
        Dim Success = False
        Dim Hash = SettingsHandler.GetHandler.OptionsPassword
        Success = Talratra.Security.PasswordHash.ValidatePassword(OldPassword, Hash)

        If Success Then
            SettingsHandler.GetHandler.OptionsPassword = Talratra.Security.PasswordHash.CreateHash(NewPassword)
        End If
        Valid = Success
    End Sub

    ''' <summary>
    ''' Valid is True only when Password matches the hash stored in the settings.
    ''' </summary>
    Private Sub OptionsHandler_CheckPassword(Password As String, ByRef Valid As Boolean)
        Dim Hash = SettingsHandler.GetHandler().OptionsPassword
        Valid = Talratra.Security.PasswordHash.ValidatePassword(Password, Hash)
    End Sub

    ''' <summary>
    ''' Builds the layer choices for the test plan types page.
    ''' </summary>
    Private Function GetLayerNames() As List(Of String)
        Dim Names As New List(Of String)
        ' The "no layer" entry always comes first. For a drawing with layers A and B the result is
        ' [no-layer text, A, B]; with no document or a non-drawing it is just the single entry.
        Names.Add(My.Resources.frmOptions_Symbol_NoLayer)

        If cd.ActiveDocument IsNot Nothing AndAlso cd.ActiveDocument.DocumentType = DocumentTypeEnum.kDrawingDocumentObject Then
            Dim oDrawingDoc As Inventor.DrawingDocument
            oDrawingDoc = cd.ActiveDocument
            For Each Layer As Layer In oDrawingDoc.StylesManager.Layers
                Names.Add(Layer.Name)
            Next
        End If

        Return Names
    End Function

    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        ExecuteCommand(Nothing)
    End Sub

    Public Sub ShowTestplanTypesOptions()
        ' The test plan types control exists only after initialisation, and it is passed as the
        ' page to show, so the handler is built here first. ExecuteCommand then takes its Else
        ' branch and reloads the layers once more.
        If mOptionsHandler Is Nothing Then
            InitOptionsHandler()
        End If

        ExecuteCommand(uctOptionsTestplanType)
    End Sub

    ''' <summary>
    ''' Control selects the page to open; the parameterless ExecuteCommand passes Nothing. The Else
    ''' branch keeps the layer list in step with whichever drawing is now active.
    ''' </summary>
    Public Overloads Sub ExecuteCommand(ByVal Control As Common.IOptionsControl)
        If mOptionsHandler Is Nothing Then
            InitOptionsHandler()
        Else 'Einstellungsoberfläche aktualisieren  (Testplantypes werden bei jedem Öffnen neu gelesen)
            uctOptionsTestplanType.InitLayers(GetLayerNames)
        End If

        ' Settings are read from and written under the common settings path.
        mOptionsHandler.ShowOptionsDialog(Control, SettingsHandler.GetHandler.CommonSettingsPath)

        'Layerstatus (Sichtbarkeit) persistieren. Kann nur im Inventor-Kontext geändert werden
        If cd.ActiveDocumentType = DocumentTypeEnum.kDrawingDocumentObject Then
            ' Runs only when a drawing is active. If the stamp handler finds no layer, the setting
            ' is stored as not visible.
            Dim oDrawingDoc As Inventor.DrawingDocument
            Dim oLayer As Layer
            oDrawingDoc = cd.ActiveDocument
            oLayer = mStampHandler.GetLayer(oDrawingDoc)

            If oLayer Is Nothing Then
                SettingsHandler.GetHandler().TestplanLayerVisible = False
            Else
                SettingsHandler.GetHandler().TestplanLayerVisible = oLayer.Visible
            End If
        End If

        ' Resetting the tracker and raising DoOptionsChanged happen after every showing of the
        ' dialog, whether or not anything was edited.
        TestplanTypeHandler.Instance.StyleTracker.Reset()
        mAddInApplication.DoOptionsChanged()

        ' The handler decides whether any changed option needs a restart; the user only gets an
        ' information box.
        If mOptionsHandler.RestartRequired Then
            MessageBox.Show(My.Resources.Msg_RestartOptions, My.Resources.Msg_TitleInfo, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
End Class
