' Hosts the add-in inside Inventor: it builds the command objects and, when asked to, places their
' controls on a new tab of the Drawing ribbon. It then keeps each control's enabled state in step
' with the license flag, the document's upgrade status, environment changes and the current
' selection. Document events send deletions of drawing elements and stamp symbols to the stamp
' handler, and they track user changes to the testplan layer's visibility. Export and ExportExcel
' are COM-visible entry points that check the file extension and hand off to ExportInternal, which
' resolves the export type and testplan type before calling the export handler. The shared
' Register and Unregister routines write and remove the registry keys for the add-in class.
' UpdateButtonState and the event handlers read the mCmd fields without null checks, so
' CreateCommands must run before any of them.
Imports Inventor
Imports System.Runtime.InteropServices
Imports Talratra.Testplan.Common
Imports Talratra.Standards
Imports Talratra.Testplan.Common.Stamps
Imports Talratra.Testplan.Common.Export
Imports System.IO


Namespace Global.Talratra.Testplan
    ''' <summary>
    ''' Talratra.Testplan.Inventor.StandardAddInServer
    ''' </summary>
    ''' <remarks>
    ''' Purpose:
    '''     Inventor Add-In for creating testplans.
    ''' Methods:
    '''     StandardAddInServer(): Create a new instance.
    ''' </remarks>
    <ProgId("Talratra.Testplan.Inventor.StandardAddInServer"), Guid("92C66D5F-1731-4B47-8FAA-A651DF4498CD"),
     ComVisible(True)>
    Partial Public Class StandardAddInServer
        Implements ApplicationAddInServer

#Region "Members"
        ''' <summary>
        ''' Shared services of the add-in. The stamp, project and export handlers and the license
        ''' manager are all reached through this object, and CreateCommands hands it, or its
        ''' handlers, to the command objects.
        ''' </summary>
        Private mAddInApplication As AddInApplication
        ''' <summary>
        ''' Inventor application instance, used for the active document, its selection set,
        ''' transient object collections and the ribbon user interface.
        ''' </summary>
        Private mInventorApplication As Inventor.Application
        ''' <summary>
        ''' Class id string passed as the client id to every button, ribbon tab and panel that
        ''' CreateCommands creates.
        ''' </summary>
        Private mAddInCLSIDString As String

        Private mUserInterfaceEvents As Inventor.UserInterfaceEvents
        Private WithEvents mDocumentEvents As DocumentEvents
        Private mApplicationEvents As Inventor.ApplicationEvents

        ''' <summary>
        ''' Document whose testplan layer OnChange inspects; it is cast to DrawingDocument there, so
        ''' a references change only gets through when it holds a drawing.
        ''' </summary>
        Private mActiveDocument As Inventor.Document

        ''' <summary>
        ''' One field per command. Each is created in CreateCommands and is later dereferenced by
        ''' UpdateButtonState and the environment handler.
        ''' </summary>
        Private mCmdCreateStamp As cmdCreateStamp
        Private mCmdRefreshStamps As cmdRefreshStamps
        Private mCmdAutomaticCreateStamp As cmdAutomaticCreateStamp
        Private mCmdExport As cmdExport
        Private mCmdRefreshRenumberStamps As cmdRefreshRenumberStamps
        Private mCmdCreateFreeStampValue As cmdCreateFreeStampValue
        Private mCmdCreateFreeStampText As cmdCreateFreeStampText
        Private mCmdCreateFreeStampOther As cmdCreateFreeStampOther
        Private mCmdInfo As cmdInfo
        Private mCmdFeedback As cmdFeedback
        Private mCmdOptions As cmdOptions
        Private mCmdWizardCreateStamp As cmdWizardCreateStamp
        Private mCmdDeleteStamps As cmdDeleteStamps
        Private mCmdEditStamp As cmdEditStamp
        Private mCmdHelp As cmdHelp
        Private mCmdEditTestplanTypes As cmdEditTestplanTypes
        Private mCmdSelectTestplanType As cmdSelectTestplanType
        Private mCmdMaintenance As cmdMaintenance
        Private mCmdToggleLayer As cmdToggleLayer
        Private mCmdProjectParameter As cmdProjectParameter
        Private mCmdCopyToTestplan As cmdCopyToTestplan
        Private mCmdCreateTable As cmdCreateTable

        ''' <summary>
        ''' Gates every licensed command in UpdateButtonState; it starts False, so those commands
        ''' stay disabled until it is set.
        ''' </summary>
        Private RegisteredVersion As Boolean = False

        ''' <summary>
        ''' True when the active document still needs an update. FileUpgraded computes it, and while
        ''' it is set it disables every stamp-changing command, even on a registered version.
        ''' </summary>
        Private RequiresUpdate As Boolean = False

        ''' <summary>
        ''' UpdateButtonState refreshes this from the project handler for the active document; it
        ''' affects only the refresh-and-renumber command.
        ''' </summary>
        Private ChangeNumberDisabled As Boolean = False

#End Region

#Region " Handle options change "

        ''' <summary>
        ''' Re-evaluates all control states through UpdateButtonState and adds no logic of its own.
        ''' </summary>
        Private Sub OptionsChanged()
            UpdateButtonState()
        End Sub

        ''' <summary>
        ''' First checks the license assembly by comparing its file hash with a fixed value; on a
        ''' mismatch it shows an error and returns False without asking the license manager.
        ''' Otherwise it returns the license manager's answer, saving the license settings first
        ''' whatever that answer is.
        ''' </summary>
        Private Function CheckLicense() As Boolean
            ' The string comparison is exact and case-sensitive against whatever FileHash returns
            ' for the configured license assembly.
            If Not "3BBD34075D31483393D61EA935AF6235C626AC22E2EDD663C40F6F1587DADF989A3FB41243CE382D0BA0839D92EFAEFF4A0B16175888A6C1A658B99456B673D5" =
                   Norverio.Common.FileTools.FileHash(SettingsHandler.GetHandler.LicenseAssembly) Then
                MessageBox.Show(My.Resources.MsgErrorLicenseServer, My.Resources.Msg_TitleError, MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
                Return False
            End If
            Dim licenseResult As Boolean = mAddInApplication.LicenseManager.CheckLicense()
            SettingsHandler.GetHandler.SaveLicenseSettings()
            Return licenseResult
        End Function

#End Region

#Region "ApplicationAddInServer"
        ''' <summary>
        ''' Returns this instance, so automation clients can reach Export and ExportExcel, the
        ''' DispId members, through the add-in's Automation object.
        ''' </summary>
        Public ReadOnly Property Automation As Object Implements ApplicationAddInServer.Automation
            Get
                Return Me
            End Get
        End Property

        Public Sub ExecuteCommand(CommandID As Integer) Implements ApplicationAddInServer.ExecuteCommand
        End Sub
#End Region

#Region " Public functions "

        ''' <summary>
        ''' Export the active testplan to a specific file.
        ''' </summary>
        ''' <param name="FileName">Output filename.</param>
        ''' <param name="TestplanTypeName">Use specific testplan type name.</param>
        ''' <param name="CreatePDFOutput">Create a PDF-File from the results.</param>
        ''' <param name="CreatePDFSource">Create a PDF-File from the input data.</param>
        ''' <param name="ExportAuthorData">Export author-related data.</param>
        <DispId(1)>
        Public Function Export(FileName As String, TestplanTypeName As String, CreatePDFOutput As Boolean,
                               CreatePDFSource As Boolean, ExportAuthorData As Boolean,
                               CalculateCommonTolerances As Boolean, CommonToleranceClass As String,
                               ByRef HasBubbles As Boolean) As Object
            ' An empty or null name returns False; the return type is Object, so callers receive a
            ' boxed Boolean.
            If String.IsNullOrEmpty(FileName) Then Return False

            ' GetExtension returns an empty string when the name has no extension, and
            ' upper-casing makes the list lookup below an exact match; for example, report.xlsx
            ' gives .XLSX.
            Dim fileExtension As String = System.IO.Path.GetExtension(FileName).ToUpperInvariant()
            ' Names with no extension and Excel targets are refused here; ExportExcel accepts
            ' exactly this same set.
            Dim invalidExtensions As New List(Of String) From {"", ".XLSX", ".XLSM"}

            If invalidExtensions.Contains(fileExtension) Then
                Return False
            End If

            ' The template name is empty and worksheet hiding is off, because those options only
            ' apply to Excel output.
            Return ExportInternal(FileName, TestplanTypeName, CreatePDFOutput, CreatePDFSource, ExportAuthorData,
                                  CalculateCommonTolerances, CommonToleranceClass, "", False, fileExtension,
                                  HasBubbles)

        End Function

        ''' <summary>
        ''' Export the active testplan into an excel file.
        ''' </summary>
        ''' <param name="FileName">Output File.</param>
        ''' <param name="TestplanTypeName">Optional testplan type.</param>
        ''' <param name="CreatePDFOutput">create output PDF.</param>
        ''' <param name="CreatePDFSource">create input source PDF.</param>
        ''' <param name="ExportAuthorData">Export authoring data.</param>
        ''' <param name="CalculateCommonTolerances">Calculate common tolerances.</param>
        ''' <param name="CommonToleranceClass">Class to use for common tolerances.</param>
        ''' <param name="ExcelTemplateFileName">Excel template file name.</param>
        ''' <param name="HideWorksheet">Hide the worksheet.</param>
        ''' <returns></returns>
        <DispId(2)>
        Public Function ExportExcel(
            FileName As String,
            TestplanTypeName As String,
            CreatePDFOutput As Boolean,
            CreatePDFSource As Boolean,
            ExportAuthorData As Boolean,
            CalculateCommonTolerances As Boolean,
            CommonToleranceClass As String,
            ExcelTemplateFileName As String,
            HideWorksheet As Boolean,
            ByRef HasBubbles As Boolean
        ) As Object
            ' Same checks as Export, with the list test inverted: a name with no extension, .xlsx
            ' or .xlsm is accepted, and any other extension returns False.
            If String.IsNullOrEmpty(FileName) Then Return False

            Dim fileExtension As String = System.IO.Path.GetExtension(FileName).ToUpperInvariant()
            ' A name with no extension passes here but reaches ExportInternal with an empty
            ' extension, so it only succeeds if some ExportFileType declares an empty extension.
            Dim validExtensions As New List(Of String) From {"", ".XLSX", ".XLSM"}

            If Not validExtensions.Contains(fileExtension) Then
                Return False
            End If

            Return ExportInternal(
            FileName,
            TestplanTypeName,
            CreatePDFOutput,
            CreatePDFSource,
            ExportAuthorData,
            CalculateCommonTolerances,
            CommonToleranceClass,
            ExcelTemplateFileName,
            HideWorksheet,
            fileExtension, HasBubbles)
        End Function


        ''' <summary>
        ''' Shared path for both public exports. It returns False when no export type matches the
        ''' extension or the named testplan type is unknown. It returns True without exporting when
        ''' the project has no test steps, and otherwise it returns the export handler's result. The
        ''' active testplan type is set before the test-step check, so that change remains even when
        ''' nothing is exported.
        ''' </summary>
        Private Function ExportInternal(
            FileName As String,
            TestplanTypeName As String,
            CreatePDFOutput As Boolean,
            CreatePDFSource As Boolean,
            ExportAuthorData As Boolean,
            CalculateCommonTolerances As Boolean,
            CommonToleranceClass As String,
            ExcelTemplateFileName As String,
            HideWorksheet As Boolean,
            Extension As String,
            ByRef HasBubbles As Boolean
        ) As Object
            'Get Export type
            Dim exportType As ExportFileType = ExportFileType.FileTypes.FirstOrDefault(
                Function(t) String.Equals(t.Extension, Extension, StringComparison.OrdinalIgnoreCase)
            )
            ' The match ignores case, so the upper-cased extension from the callers finds types
            ' declared in any case.
            If exportType Is Nothing Then Return False

            'Get specific testplan type
            Dim selectedTestplanType As TestplanTypes.TestplanType = TestplanTypeHandler.Instance.GetAll().FirstOrDefault()
            ' With no name, the first registered type is used. With a name, DisplayName must match
            ' ignoring case, so "standard" matches "Standard"; no match aborts with False.
            If Not String.IsNullOrEmpty(TestplanTypeName) Then
                selectedTestplanType = TestplanTypeHandler.Instance.GetAll().FirstOrDefault(
                    Function(t) String.Equals(t.DisplayName, TestplanTypeName, StringComparison.OrdinalIgnoreCase)
                )
                If selectedTestplanType Is Nothing Then Return False
            End If
            TestplanTypeHandler.Instance.ActiveType = selectedTestplanType

            'Check if there are stamps in the testplan at all
            HasBubbles = mAddInApplication.ProjectHandler.GetProject().TestSteps.Count > 0
            ' HasBubbles is ByRef so the caller can tell an empty testplan (True returned,
            ' HasBubbles False) from a real export.
            If HasBubbles = False Then Return True

            ' ExportSilent receives the resolved type object rather than its name, and the file
            ' name rather than the extension.
            Return mAddInApplication.ExportHandler.ExportSilent(
            FileName,
            selectedTestplanType,
            CreatePDFOutput,
            CreatePDFSource,
            ExportAuthorData,
            CalculateCommonTolerances,
            CommonToleranceClass,
            ExcelTemplateFileName,
            HideWorksheet
        )
        End Function

#End Region

#Region " Handle FileUpgrade "

        ''' <summary>
        ''' Asks the project handler whether the document still needs an update, converts the answer
        ''' with CBool, and re-evaluates the controls.
        ''' </summary>
        Private Sub FileUpgraded()
            RequiresUpdate = CBool(mAddInApplication.ProjectHandler.DocumentRequiresUpdate())

            UpdateButtonState()
        End Sub

#End Region

#Region " Enable/Disable Commands "
        ''' <summary>
        ''' Three flags decide each control. Licensed commands need RegisteredVersion; commands that
        ''' change stamps, edit the project or export also need RequiresUpdate to be False;
        ''' renumbering also needs ChangeNumberDisabled to be False. Feedback, info, options, help
        ''' and maintenance are always enabled, while type editing, type selection and layer
        ''' toggling depend only on the license.
        ''' </summary>
        Public Sub UpdateButtonState()
            ' Recomputed on every call from the application's active document, so it follows
            ' document switches; it is read before any control is updated.
            ChangeNumberDisabled = mAddInApplication.ProjectHandler.ChangeNumberDisabled(mInventorApplication.ActiveDocument)
            ' Example: a registered version (True) with RequiresUpdate True gives True And False,
            ' so the button is disabled.
            mCmdCreateStamp.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate)
            mCmdRefreshStamps.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate)
            mCmdAutomaticCreateStamp.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate)
            mCmdExport.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate)
            mCmdProjectParameter.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate)
            ' Example: registered, no update needed, but ChangeNumberDisabled True gives True And
            ' True And False, which disables only this command.
            mCmdRefreshRenumberStamps.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate And Not ChangeNumberDisabled)
            mCmdCreateFreeStampValue.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate)
            mCmdCreateFreeStampText.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate)
            mCmdCreateFreeStampOther.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate)
            mCmdCopyToTestplan.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate)
            mCmdFeedback.ButtonDefinition.Enabled = True
            mCmdInfo.ButtonDefinition.Enabled = True
            mCmdOptions.ButtonDefinition.Enabled = True
            mCmdWizardCreateStamp.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate)
            mCmdDeleteStamps.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate)
            ' The edit command is enabled here without regard to the selection; the selection
            ' handler narrows it afterwards.
            mCmdEditStamp.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate)
            mCmdHelp.ButtonDefinition.Enabled = True
            mCmdMaintenance.ButtonDefinition.Enabled = True
            mCmdEditTestplanTypes.ButtonDefinition.Enabled = RegisteredVersion
            ' The type selector is a combo box, so its ComboBoxDefinition is toggled instead of a
            ' ButtonDefinition.
            mCmdSelectTestplanType.ComboBoxDefinition.Enabled = RegisteredVersion
            mCmdToggleLayer.ButtonDefinition.Enabled = RegisteredVersion
            mCmdCreateTable.ButtonDefinition.Enabled = (RegisteredVersion And Not RequiresUpdate)
        End Sub

#End Region

#Region " Handle vba environment "
        ''' <summary>
        ''' Acts only for the environment named DLxDrawingEnvironment. Activate and suspend
        ''' recompute the states through UpdateButtonState, while resume disables every control,
        ''' including those UpdateButtonState always enables. Other environments leave the controls
        ''' untouched. The event is marked handled for any environment unless an exception occurs,
        ''' and exceptions are swallowed.
        ''' </summary>
        Public Sub UserInterfaceEvents_OnEnvironmentChange(environment As Inventor.Environment,
                                                           environmentState As EnvironmentStateEnum,
                                                           beforeOrAfter As EventTimingEnum, context As NameValueMap,
                                                           ByRef handlingCode As HandlingCodeEnum)
            Try
                If environment.InternalName = "DLxDrawingEnvironment" Then
                    If environmentState = EnvironmentStateEnum.kActivateEnvironmentState Or environmentState = EnvironmentStateEnum.kSuspendEnvironmentState Then
                        Call UpdateButtonState()
                    End If

                    ' After a resume, nothing is usable until a later activate or suspend event,
                    ' or another UpdateButtonState call, turns the controls back on.
                    If environmentState = EnvironmentStateEnum.kResumeEnvironmentState Then
                        mCmdCreateStamp.ButtonDefinition.Enabled = False
                        mCmdRefreshStamps.ButtonDefinition.Enabled = False
                        mCmdAutomaticCreateStamp.ButtonDefinition.Enabled = False
                        mCmdExport.ButtonDefinition.Enabled = False
                        mCmdProjectParameter.ButtonDefinition.Enabled = False
                        mCmdRefreshRenumberStamps.ButtonDefinition.Enabled = False
                        mCmdCreateFreeStampValue.ButtonDefinition.Enabled = False
                        mCmdCreateFreeStampText.ButtonDefinition.Enabled = False
                        mCmdCreateFreeStampOther.ButtonDefinition.Enabled = False
                        mCmdCopyToTestplan.ButtonDefinition.Enabled = False
                        mCmdFeedback.ButtonDefinition.Enabled = False
                        mCmdInfo.ButtonDefinition.Enabled = False
                        mCmdOptions.ButtonDefinition.Enabled = False
                        mCmdWizardCreateStamp.ButtonDefinition.Enabled = False
                        mCmdDeleteStamps.ButtonDefinition.Enabled = False
                        mCmdEditStamp.ButtonDefinition.Enabled = False
                        mCmdHelp.ButtonDefinition.Enabled = False
                        mCmdEditTestplanTypes.ButtonDefinition.Enabled = False
                        mCmdSelectTestplanType.ComboBoxDefinition.Enabled = False
                        mCmdMaintenance.ButtonDefinition.Enabled = False
                        mCmdToggleLayer.ButtonDefinition.Enabled = False
                        mCmdCreateTable.ButtonDefinition.Enabled = False
                    End If
                End If
                handlingCode = HandlingCodeEnum.kEventHandled
            Catch
            End Try
        End Sub
#End Region

#Region " Handle selection changes "

        ''' <summary>
        ''' After the selection changes, the edit command is enabled only when exactly one item is
        ''' selected and it is a sketched symbol whose name contains VDA_Stamp_. For example, two
        ''' selected stamps or one selected dimension leave it disabled, and RequiresUpdate still
        ''' overrides a valid selection.
        ''' </summary>
        Private Sub DocumentEvents_OnChangeSelectSet(BeforeOrAfter As EventTimingEnum, Context As NameValueMap,
                                                     ByRef HandlingCode As HandlingCodeEnum)
            If BeforeOrAfter = EventTimingEnum.kAfter Then
                ' The selection comes from the application's active document at event time, not
                ' from mActiveDocument.
                Dim selectSet As SelectSet = mInventorApplication.ActiveDocument.SelectSet
                Dim enabledValue As Boolean = False
                If selectSet.Count = 1 Then
                    ' Inventor collections are 1-based, so Item(1) is the single selected object.
                    Dim item As Object = selectSet.Item(1)
                    If TypeOf (item) Is SketchedSymbol Then
                        ' Contains is case-sensitive and matches the marker anywhere in the symbol
                        ' name.
                        enabledValue = CType(item, SketchedSymbol).Name.Contains("VDA_Stamp_")
                    End If
                End If

                ' The value is rebuilt from False on each after-event, so clearing the selection
                ' disables the command.
                mCmdEditStamp.ButtonDefinition.Enabled = enabledValue And Not RequiresUpdate
            End If
        End Sub

#End Region

#Region " Handle element deletion "

        ''' <summary>
        ''' Before a deletion, dimensions, notes, feature control frames, surface texture symbols,
        ''' custom tables and sketched symbols without VDA_Stamp_ in their name go to
        ''' DrawingElementDeleted, while stamp symbols go to SketchedSymbolDeleted. Other entity
        ''' types are ignored.
        ''' </summary>
        Private Sub DocumentEvents_OnDelete(Entity As Object, BeforeOrAfter As EventTimingEnum, Context As NameValueMap,
                                            ByRef HandlingCode As HandlingCodeEnum)
            Dim mIsDeleting As Boolean
            If BeforeOrAfter = EventTimingEnum.kAfter Then
                If TypeOf (Entity) Is SketchedSymbol Then
                    ' The cache is rebuilt after any sketched symbol is deleted, whether or not it
                    ' was a stamp.
                    mAddInApplication.StampHandler.UpdateStampCache()
                End If
            End If

            If BeforeOrAfter = EventTimingEnum.kBefore Then
                ' Or evaluates every TypeOf test, and a match on any one of them sends the entity
                ' to the generic deletion path.
                If TypeOf (Entity) Is DrawingDimension Or
                    TypeOf (Entity) Is DrawingNote Or
                    TypeOf (Entity) Is FeatureControlFrame Or
                    TypeOf (Entity) Is SurfaceTextureSymbol Or
                    TypeOf (Entity) Is CustomTable Then
                    mIsDeleting = True
                    ' This runs in the before phase, so the handler receives the entity while it
                    ' still exists in the drawing.
                    mAddInApplication.StampHandler.DrawingElementDeleted(Entity)
                    mIsDeleting = False
                ElseIf TypeOf (Entity) Is SketchedSymbol Then
                    'Delete possible new Testplan bubbles and their content if a symbol which is not a Stamp (VDA) is selected on Testplan
                    If Not CType(Entity, SketchedSymbol).Name.Contains("VDA_Stamp_") Then
                        mIsDeleting = True
                        mAddInApplication.StampHandler.DrawingElementDeleted(Entity)
                        mIsDeleting = False
                    Else
                        If Not mIsDeleting Then
                            'Normal deletion of Stamp.
                            mAddInApplication.StampHandler.SketchedSymbolDeleted(CType(Entity, SketchedSymbol))
                        End If
                    End If
                End If
            End If
        End Sub

#End Region

#Region "vba_Document Change ButtonState"

        ''' <summary>
        ''' Handles two after-change cases. A reason equal to query plus update-with-references
        ''' re-evaluates the controls. A references change compares the testplan layer's visibility
        ''' with the stored setting; when they differ and the context lists LayerVisibilityRequest,
        ''' every unsuppressed view is regenerated and the new visibility is stored.
        ''' </summary>
        Private Sub DocumentEvents_OnChange(ReasonsForChange As CommandTypesEnum, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
            'This is used to re-enable buttons after adding a new element
            If BeforeOrAfter = EventTimingEnum.kAfter Then
                ' This tests equality, not a flag: the reason must be exactly these two flags
                ' combined, so a reason that carries any further flag does not match.
                If ReasonsForChange = (CommandTypesEnum.kQueryOnlyCmdType Or CommandTypesEnum.kUpdateWithReferencesCmdType) Then
                    UpdateButtonState()
                End If
            End If
            If BeforeOrAfter = EventTimingEnum.kAfter Then
                If ReasonsForChange = CommandTypesEnum.kReferencesChangeCmdType Then
                    ' Any exception here, such as a failed cast of mActiveDocument to
                    ' DrawingDocument, ends the handler quietly.
                    Try
                        ' get testplan layer
                        Dim testplanLayer As Layer = mAddInApplication.StampHandler.GetLayer(CType(mActiveDocument, DrawingDocument))
                        ' A drawing without a testplan layer leaves nothing to synchronise.
                        If testplanLayer Is Nothing Then Return
                        ' Example: a stored setting of True with the layer still visible means
                        ' this change did not alter the layer, so the handler stops.
                        If testplanLayer IsNot Nothing AndAlso testplanLayer.Visible = SettingsHandler.GetHandler.TestplanLayerVisible Then
                            ' layer visibility did not change
                            Return
                        End If

                        ' check if user changed it
                        Dim internalNamesListExists As Boolean = False
                        ' NameValueMap indices run from 1 to Count; the key is searched first so
                        ' that Item is only read when InternalNamesList is present.
                        For i = 1 To Context.Count
                            If String.Equals(Context.Name(i), "InternalNamesList", StringComparison.OrdinalIgnoreCase) Then
                                internalNamesListExists = True
                                Exit For
                            End If
                        Next
                        If internalNamesListExists Then
                            ' The value is cast to a String array, and its entries are compared
                            ' ignoring case.
                            Dim internalNamesList As String() = CType(Context.Item("InternalNamesList"), String())
                            Dim layerVisibilityRequestExists As Boolean = False
                            For i = 0 To internalNamesList.Length - 1
                                If String.Equals(internalNamesList(i), "LayerVisibilityRequest", StringComparison.OrdinalIgnoreCase) Then
                                    layerVisibilityRequestExists = True
                                    Exit For
                                End If
                            Next
                            ' Only a change caused by a layer visibility request is stored as the
                            ' user's own toggle; other reference changes that alter visibility are
                            ' not saved.
                            If layerVisibilityRequestExists Then
                                Dim drawing As DrawingDocument = CType(mInventorApplication.ActiveDocument, DrawingDocument)
                                ' Suppressing and then unsuppressing regenerates each view; views
                                ' that are already suppressed are skipped so they stay suppressed.
                                For Each sheet As Sheet In drawing.Sheets
                                    For Each view As DrawingView In sheet.DrawingViews
                                        If Not view.Suppressed Then
                                            view.Suppressed = True
                                            view.Suppressed = False
                                        End If
                                    Next
                                Next

                                ' save to settings
                                SettingsHandler.GetHandler.TestplanLayerVisible = testplanLayer.Visible
                            End If
                        End If
                    Catch ex As Exception
                        Return
                    End Try
                End If
            End If
        End Sub
#End Region

#Region " Create Controls "

        ''' <summary>
        ''' Builds every command object and gives each the handlers it needs. Most buttons are
        ''' defined here through CreateButton, while the project parameter, free-stamp-other, copy,
        ''' table, edit-stamp, maintenance, layer and type-selection commands receive the client id
        ''' in their constructor instead. Ribbon placement happens only when FirstTime is True and
        ''' Inventor uses the ribbon interface.
        ''' </summary>
        Private Sub CreateCommands(FirstTime As Boolean)
            Try

                mCmdAutomaticCreateStamp = New cmdAutomaticCreateStamp(mAddInApplication.StampHandler)
                ' The internal name identifies the button definition inside Inventor, so it must
                ' not collide with any other command's internal name.
                mCmdAutomaticCreateStamp.CreateButton(mInventorApplication, False, My.Resources.Cmd_CreateStamps_Name,
                    "TALRATRA:InventorTestplanAutomation:CmdAutomaticCreateStamp", CommandTypesEnum.kShapeEditCmdType,
                    mAddInCLSIDString, My.Resources.Cmd_CreateStamps_Description,
                    My.Resources.Cmd_CreateStamps_Description, My.Resources.VDA_Auto, My.Resources.VDA_Auto,
                    ButtonDisplayEnum.kDisplayTextInLearningMode)
                ' Only the automatic command gets an initial state here; the others keep their
                ' defaults until UpdateButtonState runs.
                mCmdAutomaticCreateStamp.ButtonDefinition.Enabled = RegisteredVersion

                mCmdCreateStamp = New cmdCreateStamp(mAddInApplication.StampHandler)
                mCmdCreateStamp.CreateButton(mInventorApplication, False, My.Resources.Cmd_CreateStampManual_Name,
                    "TALRATRA:InventorTestplanAutomation:CmdCreateStamp", CommandTypesEnum.kShapeEditCmdType,
                    mAddInCLSIDString, My.Resources.Cmd_CreateStampManual_Description,
                    My.Resources.Cmd_CreateStampManual_Description, My.Resources.VDA_Manual, My.Resources.VDA_Manual,
                    ButtonDisplayEnum.kDisplayTextInLearningMode)

                mCmdWizardCreateStamp = New cmdWizardCreateStamp(mAddInApplication.StampHandler)
                mCmdWizardCreateStamp.CreateButton(mInventorApplication, False, My.Resources.Cmd_WizardCreateStamp_Name,
                    "TALRATRA:InventorTestplanAutomation:CmdWizardCreateStamp", CommandTypesEnum.kShapeEditCmdType,
                    mAddInCLSIDString, My.Resources.Cmd_WizardCreateStamp_Description,
                    My.Resources.Cmd_WizardCreateStamp_Description, My.Resources.VDA_Wizard, My.Resources.VDA_Wizard,
                    ButtonDisplayEnum.kDisplayTextInLearningMode)

                mCmdRefreshStamps = New cmdRefreshStamps(mAddInApplication.StampHandler)
                mCmdRefreshStamps.CreateButton(mInventorApplication, False, My.Resources.Cmd_Refresh_Name,
                    "TALRATRA:InventorTestplanAutomation:CmdRefreshStamps", CommandTypesEnum.kShapeEditCmdType,
                    mAddInCLSIDString, My.Resources.Cmd_Refresh_Description, My.Resources.Cmd_Refresh_Description,
                    My.Resources.RefreshArrow_16, My.Resources.RefreshArrow_32, ButtonDisplayEnum.kDisplayTextInLearningMode)

                ' The export command receives the export handler in addition to the stamp handler.
                mCmdExport = New cmdExport(mAddInApplication.StampHandler, mAddInApplication.ExportHandler)
                mCmdExport.CreateButton(mInventorApplication, False, My.Resources.Cmd_Export_Name,
                    "TALRATRA:InventorTestplanAutomation:CmdExport",
                    CommandTypesEnum.kShapeEditCmdType, mAddInCLSIDString, My.Resources.Cmd_Export_Description,
                    My.Resources.Cmd_Export_Description, My.Resources.Export, My.Resources.Export_32,
                    ButtonDisplayEnum.kDisplayTextInLearningMode)

                mCmdProjectParameter = New cmdProjectParameter(mAddInApplication, mAddInCLSIDString)

                mCmdRefreshRenumberStamps = New cmdRefreshRenumberStamps(mAddInApplication)
                mCmdRefreshRenumberStamps.CreateButton(mInventorApplication, False, My.Resources.Cmd_RefreshRenumber_Name,
                    "TALRATRA:InventorTestplanAutomation:CmdRefreshRenumberStamps", CommandTypesEnum.kShapeEditCmdType,
                    mAddInCLSIDString, My.Resources.Cmd_RefreshRenumber_Description,
                    My.Resources.Cmd_RefreshRenumber_Description, My.Resources.RefreshAndRenumber_16,
                    My.Resources.RefreshAndRenumber_32, ButtonDisplayEnum.kDisplayTextInLearningMode)

                mCmdCreateFreeStampValue = New cmdCreateFreeStampValue(mAddInApplication.StampHandler)
                mCmdCreateFreeStampValue.CreateButton(mInventorApplication, False,
                    My.Resources.Cmd_CreateIndependentStampValue_Name,
                    "TALRATRA:InventorTestplanAutomation:CmdCreateFreeStampValue", CommandTypesEnum.kShapeEditCmdType,
                    mAddInCLSIDString, My.Resources.Cmd_CreateIndependentStampValue_Description,
                    My.Resources.Cmd_CreateIndependentStampValue_Description, My.Resources.VDA_Free,
                    My.Resources.VDA_Free_32, ButtonDisplayEnum.kDisplayTextInLearningMode)

                mCmdCreateFreeStampText = New cmdCreateFreeStampText(mAddInApplication.StampHandler)
                mCmdCreateFreeStampText.CreateButton(mInventorApplication, False,
                    My.Resources.Cmd_CreateIndependentStampText_Name,
                    "TALRATRA:InventorTestplanAutomation:CmdCreateFreeStampText", CommandTypesEnum.kShapeEditCmdType,
                    mAddInCLSIDString, My.Resources.Cmd_CreateIndependentStampText_Description,
                    My.Resources.Cmd_CreateIndependentStampText_Description, My.Resources.VDA_Free,
                    My.Resources.VDA_Free_32, ButtonDisplayEnum.kDisplayTextInLearningMode)

                mCmdCreateFreeStampOther = New cmdCreateFreeStampOther(mAddInApplication.StampHandler,
                                                                                 mAddInApplication, mAddInCLSIDString)

                mCmdCopyToTestplan = New cmdCopyToTestplan(
                    mAddInApplication.StampHandler,
                    mAddInApplication,
                    mAddInCLSIDString)

                mCmdCreateTable = New cmdCreateTable(mAddInApplication, mAddInCLSIDString)

                mCmdDeleteStamps = New cmdDeleteStamps(mAddInApplication.StampHandler)
                mCmdDeleteStamps.CreateButton(mInventorApplication, False, My.Resources.Cmd_Delete_Name,
                    "TALRATRA:InventorTestplanAutomation:CmdDeleteStamps",
                    CommandTypesEnum.kShapeEditCmdType, mAddInCLSIDString, My.Resources.Cmd_Delete_Description,
                    My.Resources.Cmd_Delete_Description, My.Resources.VDA_Delete, Nothing,
                    ButtonDisplayEnum.kDisplayTextInLearningMode)

                mCmdEditStamp = New cmdEditStamp(mAddInApplication, mAddInCLSIDString)

                mCmdInfo = New cmdInfo(mAddInApplication.StampHandler, mAddInApplication.LicenseManager)
                mCmdInfo.CreateButton(mInventorApplication, False, My.Resources.Cmd_About_Name,
                    "TALRATRA:InventorTestplanAutomation:CmdInfo",
                    CommandTypesEnum.kShapeEditCmdType, mAddInCLSIDString, My.Resources.Cmd_About_Description,
                    My.Resources.Cmd_About_Description, My.Resources.info, My.Resources.info,
                    ButtonDisplayEnum.kDisplayTextInLearningMode)

                mCmdOptions = New cmdOptions(mAddInApplication)
                mCmdOptions.CreateButton(mInventorApplication, False, My.Resources.Cmd_Options_Name,
                    "TALRATRA:InventorTestplanAutomation:CmdOptions",
                    CommandTypesEnum.kShapeEditCmdType, mAddInCLSIDString, My.Resources.Cmd_Options_Description,
                    My.Resources.Cmd_Options_Description, My.Resources.Options_16, My.Resources.Options_32,
                    ButtonDisplayEnum.kDisplayTextInLearningMode)

                mCmdFeedback = New cmdFeedback(mAddInApplication.StampHandler)
                mCmdFeedback.CreateButton(mInventorApplication, False, My.Resources.Cmd_Feedback_Name,
                    "TALRATRA:InventorTestplanAutomation:CmdFeedback",
                    CommandTypesEnum.kShapeEditCmdType, mAddInCLSIDString, My.Resources.Cmd_Feedback_Description,
                    My.Resources.Cmd_Feedback_Description, My.Resources.mail, My.Resources.mail,
                    ButtonDisplayEnum.kDisplayTextInLearningMode)

                mCmdHelp = New cmdHelp()
                mCmdHelp.CreateButton(mInventorApplication, False, My.Resources.Cmd_Help_Name,
                    "TALRATRA:InventorTestplanAutomation:CmdHelp",
                    CommandTypesEnum.kShapeEditCmdType, mAddInCLSIDString, My.Resources.Cmd_Help_Description,
                    My.Resources.Cmd_Help_Description, My.Resources.help_16, My.Resources.help_16,
                    ButtonDisplayEnum.kDisplayTextInLearningMode)

                mCmdMaintenance = New cmdMaintenance(mAddInApplication, mAddInApplication.StampHandler,
                                                                   mAddInCLSIDString)

                mCmdToggleLayer = New cmdToggleLayer(mInventorApplication, mAddInApplication.StampHandler,
                                                     mAddInCLSIDString)

                ' The type editor is built on the options command, so mCmdOptions must already
                ' exist at this point.
                mCmdEditTestplanTypes = New cmdEditTestplanTypes(mCmdOptions)
                mCmdEditTestplanTypes.CreateButton(mInventorApplication, False,
                                                   My.Resources.Cmd_EditTestplanTypes_Name,
                                                   "TALRATRA:InventorTestplanAutomation:CmdEditTestplanTypes",
                                                   CommandTypesEnum.kShapeEditCmdType, mAddInCLSIDString,
                                                   My.Resources.Cmd_EditTestplanTypes_Description,
                                                   My.Resources.Cmd_EditTestplanTypes_Description,
                                                   My.Resources.EditType_16, My.Resources.EditType_32,
                                                   ButtonDisplayEnum.kDisplayTextInLearningMode)

                mCmdSelectTestplanType = New cmdSelectTestplanType(mInventorApplication, mAddInCLSIDString)

                If FirstTime = True Then
                    Dim userInterfaceManager = mInventorApplication.UserInterfaceManager
                    If userInterfaceManager.InterfaceStyle = InterfaceStyleEnum.kRibbonInterface Then
                        Dim tempRibbon As Ribbon
                        Dim tempTab As RibbonTab
                        Dim tempPanel1 As RibbonPanel
                        Dim tempPanel2 As RibbonPanel
                        Dim tempPanel3 As RibbonPanel
                        Dim tempPanel4 As RibbonPanel
                        Dim tempPanel5 As RibbonPanel
                        Dim tmpControl As CommandControls
                        Dim tempParentCollection As ObjectCollection
                        Dim tempChildCollection As ObjectCollection

                        ' Only the Drawing ribbon gets the testplan tab.
                        tempRibbon = userInterfaceManager.Ribbons("Drawing")
                        tempTab = tempRibbon.RibbonTabs.Add(My.Resources.Tab_Name, "id_TabTestPlan", mAddInCLSIDString, "",
                                                            False, False)
                        ' Panels appear in the order they are added: modify, type, table, export
                        ' and info, each tied to this add-in by the client id.
                        tempPanel1 = tempTab.RibbonPanels.Add(My.Resources.Tab_Section_1, "id_PanelP_TestplanModify",
                                                              mAddInCLSIDString, "", False)
                        tempPanel2 = tempTab.RibbonPanels.Add(My.Resources.Tab_Section_4, "id_PanelP_TestplanType",
                                                              mAddInCLSIDString, "", False)
                        tempPanel3 = tempTab.RibbonPanels.Add(My.Resources.Tab_Section_Table, "id_PanelP_TestplanTable",
                                                              mAddInCLSIDString, "", False)
                        tempPanel4 = tempTab.RibbonPanels.Add(My.Resources.Tab_Section_2, "id_PanelP_TestplanQS",
                                                              mAddInCLSIDString, "", False)
                        tempPanel5 = tempTab.RibbonPanels.Add(My.Resources.Tab_Section_3, "id_PanelP_TestplanInfo",
                                                              mAddInCLSIDString, "", False)

                        'Section Modfy Ribbon
                        tmpControl = tempPanel1.CommandControls

                        ' The two refresh commands share one popup and the three free-stamp
                        ' commands share another; AddButtonPopup takes ObjectCollections created
                        ' from TransientObjects.
                        tempParentCollection = mInventorApplication.TransientObjects.CreateObjectCollection()
                        tempParentCollection.Add(mCmdRefreshStamps.ButtonDefinition)
                        tempParentCollection.Add(mCmdRefreshRenumberStamps.ButtonDefinition)

                        tempChildCollection = mInventorApplication.TransientObjects.CreateObjectCollection()
                        tempChildCollection.Add(mCmdCreateFreeStampText.ButtonDefinition)
                        tempChildCollection.Add(mCmdCreateFreeStampValue.ButtonDefinition)
                        tempChildCollection.Add(mCmdCreateFreeStampOther.ButtonDefinition)

                        ' Controls appear in the order added, so the free-stamp popup sits between
                        ' the manual and wizard buttons, and the refresh popup follows the wizard.
                        tmpControl.AddButton(mCmdAutomaticCreateStamp.ButtonDefinition, False, True, "",
                                             False).UseLargeIcon = True
                        tmpControl.AddButton(mCmdCreateStamp.ButtonDefinition, False, True, "", False)
                        tmpControl.AddButtonPopup(tempChildCollection, False, True, "", False).UseLargeIcon = False
                        tmpControl.AddButton(mCmdWizardCreateStamp.ButtonDefinition, False, True, "", False)
                        tmpControl.AddButtonPopup(tempParentCollection, False, True, "", False).UseLargeIcon = False
                        tmpControl.AddButton(mCmdDeleteStamps.ButtonDefinition, False, True, "", False)
                        tmpControl.AddButton(mCmdCopyToTestplan.ButtonDefinition, False, True, "", False)
                        tmpControl.AddButton(mCmdEditStamp.ButtonDefinition, False, True, "", False).UseLargeIcon = True

                        'Section Type Ribbon
                        tmpControl = tempPanel2.CommandControls
                        tmpControl.AddButton(mCmdEditTestplanTypes.ButtonDefinition, False, True, "", False).UseLargeIcon =
                                True
                        tmpControl.AddSeparator()
                        ' A separator divides the type-editing button from the type combo box.
                        tmpControl.AddComboBox(mCmdSelectTestplanType.ComboBoxDefinition)
                        tmpControl.AddButton(mCmdToggleLayer.ButtonDefinition, False, True, "", False).UseLargeIcon = False

                        'Section Table Ribbon
                        tmpControl = tempPanel3.CommandControls
                        tmpControl.AddButton(mCmdCreateTable.ButtonDefinition, False, True, "", False).UseLargeIcon =
                                True

                        'Section Import From to QSTEP Ribbon
                        tmpControl = tempPanel4.CommandControls
                        tmpControl.AddButton(mCmdProjectParameter.ButtonDefinition, False, True, "", False) _
                            .UseLargeIcon = True
                        tmpControl.AddButton(mCmdExport.ButtonDefinition, False, True, "", False).UseLargeIcon = True


                        'Section Info Ribbon
                        tmpControl = tempPanel5.CommandControls
                        tmpControl.AddButton(mCmdOptions.ButtonDefinition, False, True, "", False)
                        tmpControl.AddButton(mCmdFeedback.ButtonDefinition, False, True, "", False)
                        tmpControl.AddButton(mCmdHelp.ButtonDefinition, False, True, "", False)
                        tmpControl.AddButton(mCmdInfo.ButtonDefinition, False, True, "", False)
                        tmpControl.AddButton(mCmdMaintenance.ButtonDefinition, False, True, "", False)
                    End If
                End If
            Catch ex As Exception
                ' A failure is shown with its full text and stack trace, and every command after
                ' the failing one is left uncreated.
                MsgBox(ex.ToString)
            End Try
        End Sub

#End Region

#Region " Register Addin "

        ''' <summary>
        ''' Runs during COM registration of this type. It creates CLSID\{guid} under
        ''' HKEY_CLASSES_ROOT with an implemented-category subkey, a Settings key marking a standard
        ''' add-in loaded at startup, and a Description key.
        ''' </summary>
        <ComRegisterFunction>
        Public Shared Sub Register(ByVal t As Type)
            Dim clsidRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot
            Dim additionalKey As Microsoft.Win32.RegistryKey = Nothing
            Dim implementedCategories As Microsoft.Win32.RegistryKey = Nothing
            Try
                ' AddInGuid wraps the class Guid in braces, which gives a key such as
                ' CLSID\{92C66D5F-1731-4B47-8FAA-A651DF4498CD}.
                additionalKey = clsidRegKey.CreateSubKey("CLSID\" & AddInGuid(t))
                additionalKey.SetValue(Nothing, "Talratra.Testplan.Inventor")

                'Add the mandatory subkeys.
                implementedCategories = additionalKey.CreateSubKey("Implemented Categories\{39AD2B5C-7A29-11D6-8E0A-0010B541CAA8}")
                ' The category key holds no values, so it is closed at once and the variable is
                ' reused for the Settings and Description keys.
                implementedCategories.Close()
                implementedCategories = additionalKey.CreateSubKey("Settings")
                implementedCategories.SetValue("AddInType", "Standard")
                implementedCategories.SetValue("LoadOnStartUp", "1")
                implementedCategories.SetValue("SupportedSoftwareVersionGreaterThan", "14..")
                implementedCategories.SetValue("Version", 0)
                implementedCategories.Close()
                implementedCategories = additionalKey.CreateSubKey("Description")
                implementedCategories.SetValue(Nothing, "Talratra.Testplan.Inventor")

            Catch ex As Exception
                ' A registry failure triggers Trace.Assert(False) instead of being rethrown.
                Trace.Assert(False)

            Finally
                ' Only the key currently held in implementedCategories, the Description key, is
                ' closed here; the earlier keys were closed inline.
                If implementedCategories IsNot Nothing Then implementedCategories.Close()
                If additionalKey IsNot Nothing Then additionalKey.Close()
                If clsidRegKey IsNot Nothing Then clsidRegKey.Close()
            End Try
        End Sub

        ''' <summary>
        ''' Reverses Register: it blanks the default value of CLSID\{guid} and deletes the category,
        ''' Settings and Description subtrees, leaving the CLSID key itself in place. Any error,
        ''' including a missing key, is ignored.
        ''' </summary>
        <ComUnregisterFunction>
        Public Shared Sub Unregister(ByVal t As Type)
            Dim clsidRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot
            Dim addInKey As Microsoft.Win32.RegistryKey = Nothing

            Try
                clsidRegKey = Microsoft.Win32.Registry.ClassesRoot

                addInKey = clsidRegKey.OpenSubKey("CLSID\" & AddInGuid(t), True)

                addInKey.SetValue(Nothing, "")

                addInKey.DeleteSubKeyTree("Implemented Categories\{39AD2B5C-7A29-11D6-8E0A-0010B541CAA8}")
                addInKey.DeleteSubKeyTree("Settings")
                addInKey.DeleteSubKeyTree("Description")

            Catch

            Finally
                If addInKey IsNot Nothing Then addInKey.Close()
                If clsidRegKey IsNot Nothing Then clsidRegKey.Close()
            End Try
        End Sub

        ''' <summary>
        ''' Reads the type's GuidAttribute and wraps its value in braces. If the type has no such
        ''' attribute, the indexing throws; the Finally block still assigns the empty string, and
        ''' the exception then propagates to the caller.
        ''' </summary>
        Public Shared ReadOnly Property AddInGuid(ByVal t As Type) As String
            Get
                Dim returnString As String = ""

                Try
                    Dim addinId As GuidAttribute = CType(t.GetCustomAttributes(GetType(GuidAttribute), False)(0), GuidAttribute)
                    returnString = "{" + addinId.Value.ToString + "}"
                Finally
                    AddInGuid = returnString
                End Try
            End Get
        End Property

#End Region

    End Class
End Namespace
