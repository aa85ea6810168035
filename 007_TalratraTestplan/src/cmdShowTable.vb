' Opens a modal table view of the active project's test steps from an Inventor button and keeps
' the drawing's stamps in line with edits made there. ExecuteCommand refreshes the stamp caches,
' shows the form and routes its TestStepChanged events to TableView_TestStepChanged until the
' dialog closes. Project_Callback loads the project and records each step's number in
' mNumberCache. The change handler compares against that cache to tell a renumbering apart from
' other edits.
Imports Autodesk.Inventor
Imports Talratra.Testplan.Common.ControlUnit
Imports Talratra.Testplan.Common.TestStep
Imports Talratra.Testplan.Common.Trace
Imports System.Windows.Forms

Class cmdShowTable
    Inherits Command

#Region "Fields"

    Private mApplication As AddInApplication
    Private mFormSettingsHandler As Common.Forms.Settings.SettingsHandler
    Private mExportSettings As Common.Export.Settings.SettingsHandler
    Private mTestplanTypeSettings As Common.TestplanTypes.Settings.SettingsHandler

    Private mProject As Common.Project.Project
    ''' <summary>
    ''' Maps each test step to its number as of the last load or change, so a renumbering can be
    ''' detected after the step object itself is updated.
    ''' </summary>
    Private mNumberCache As Dictionary(Of Common.TestStep.TestStepBase, Integer)

#End Region

#Region "Constructor"

    Public Sub New(ByVal addInApplication As AddInApplication, ByVal CLSID As String)
        mApplication = addInApplication
        ' All three handlers are looked up by name on the shared settings handler each time a
        ' command is constructed.
        mFormSettingsHandler = SettingsHandler.GetHandler().GetCustomSettingsHandlerByName("FormSettingsHandler")
        mExportSettings = SettingsHandler.GetHandler().GetCustomSettingsHandlerByName("ExportSettingsHandler")
        mTestplanTypeSettings = SettingsHandler.GetHandler().GetCustomSettingsHandlerByName(Common.TestplanTypes.Settings.SettingsHandler.SETTINGSHANDLER_NAME)

        CreateButton(mApplication.InventorApplication, False, My.Resources.Cmd_ShowTable_Name, "TALRATRA:InventorTestplanAutomation:CmdShowTable",
                     CommandTypesEnum.kShapeEditCmdType, CLSID, My.Resources.Cmd_ShowTable_Description,
                     My.Resources.Cmd_ShowTable_Description, My.Resources.Table_16, My.Resources.Table_32, CType(43011, ButtonDisplayEnum))
    End Sub

#End Region

#Region "Protected and Private Methods"

    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As NameValueMap)
        ExecuteCommand()
    End Sub

#End Region

#Region "Public Methods"

    Public Overrides Sub ExecuteCommand()
        ' Both stamp caches are refreshed before the dialog opens, so stamp lookups during edits
        ' see the drawing's current symbols.
        mApplication.StampHandler.UpdateStampCache()
        mApplication.StampHandler.UpdateSketchedSymbolDefinitionCache()

        Dim projectView As New Common.TestStep.UI.frmTableView(mFormSettingsHandler)
        projectView.Init(SettingsHandler.GetHandler, mExportSettings.ExportOptions)
        projectView.DisplayData(AddressOf Project_Callback, TestplanTypeHandler.Instance.ActiveType.SymbolDefinition, mTestplanTypeSettings.Symbols)
        ' The handler is attached only for the lifetime of the modal dialog and detached before
        ' disposal, so edits reach this command only while the table is open.
        AddHandler projectView.TestStepChanged, AddressOf TableView_TestStepChanged
        projectView.ShowDialog()
        RemoveHandler projectView.TestStepChanged, AddressOf TableView_TestStepChanged
        projectView.Dispose()
    End Sub

    ''' <summary>
    ''' Hands the project back through the ByRef parameter. It also rebuilds mNumberCache, which the
    ''' change handler depends on.
    ''' </summary>
    Private Sub Project_Callback(ByRef project As Common.Project.Project)
        mProject = mApplication.ProjectHandler.GetProject
        mNumberCache = New Dictionary(Of Common.TestStep.TestStepBase, Integer)
        mProject.TestSteps.ForEach(
            Sub(t As Common.TestStep.TestStepBase)
                mNumberCache.Add(t, t.Number)
            End Sub)

        project = mProject
    End Sub

    ''' <summary>
    ''' Numbers are compared with those captured when the project was loaded, and the cache is
    ''' refreshed after each change. A step missing from it throws KeyNotFoundException.
    ''' </summary>
    Private Sub TableView_TestStepChanged(ByVal teststep As Common.TestStep.TestStepBase)
        Dim originalTsNumber As Object = mNumberCache(teststep)

        If originalTsNumber <> teststep.Number Then
            ' A renumbered step's stamp is parked under -1 before other stamps are shifted between
            ' the new and old numbers.
            mApplication.StampHandler.UpdateStampNumber(originalTsNumber, -1)
        End If

        If mApplication.ProjectHandler.SaveTestStep(teststep, mProject) Then
            ' Stamps are shifted only when the save succeeds.
            mApplication.StampHandler.IncremetStampNumbers(teststep.Number, CInt(originalTsNumber))
        End If
        mProject.TestSteps.ForEach(
            Sub(t As Common.TestStep.TestStepBase)
                mNumberCache(t) = t.Number
            End Sub)

        ' The parked stamp then takes its new number.
        If originalTsNumber <> teststep.Number Then
            mApplication.StampHandler.UpdateStampNumber(-1, teststep.Number)
        End If

        ' The stamp is refreshed even without renumbering, so angle changes are applied.
        Dim sketchedSymbol As SketchedSymbol = mApplication.StampHandler.GetStamp(teststep.Number, TestplanTypeHandler.Instance.ActiveType.Key)
        mApplication.StampHandler.RefreshStamp(sketchedSymbol, teststep.Number, teststep.StampAngle, False)
    End Sub

#End Region

End Class
