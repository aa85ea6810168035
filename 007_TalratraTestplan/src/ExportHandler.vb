' Connects the add-in to the shared export routine for the active drawing. ExportData2
' (interactive) and ExportSilent (scripted) first fill the shared ExportOptions and refresh the
' stamp cache, then pass the private callbacks to Common.Export.ExportHandler. The export routine
' calls those callbacks to get headers, test step rows, metadata, validation results, project and
' author data, and the PDF copies. The callbacks read the active document, the stamp handler and
' the project handler. ValidationCallback and MetaDataCallback can also save the project while the
' export runs.
Imports System.IO
Imports System.Xml.Serialization
Imports Inventor
Imports Talratra.Common
Imports Talratra.Inventor
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Export
Imports Talratra.Testplan.Common.Project
Imports Talratra.Testplan.Common.TestStep

Public Class ExportHandler
  Private mApplication As AddInApplication
  Private mInventorApplication As Inventor.Application
  Private mStampHandler As StampHandler
  Private mExportSettingsHandler As Talratra.Testplan.Common.Export.SettingsHandler

  Public Sub New(Application As AddInApplication)
    mApplication = Application
    mInventorApplication = mApplication.InventorApplication
    mStampHandler = mApplication.StampHandler


    mExportSettingsHandler = SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("ExportSettingsHandler")
  End Sub

  Public Sub ExportData2()

    ' When the drawing folder is used, any failure here (for example, no active document) leaves
    ' the previously stored default path unchanged.
    If SettingsHandler.GetHandler.ExportUseDrawingFileFolder Then
      Try
        Dim oDocument As Document = mInventorApplication.ActiveDocument
        mExportSettingsHandler.ExportOptions.DefaultExportPath = IO.Path.GetDirectoryName(oDocument.FullFileName)
      Catch ex As Exception

      End Try
    End If


    ' The interactive target is only the drawing's base name: "D:\plans\part.idw" gives "part".
    ' ExportSilent stores a full path instead.
    mExportSettingsHandler.ExportOptions.TargetFileName = IO.Path.GetFileNameWithoutExtension(mInventorApplication.ActiveDocument.FullFileName)


    ' The list of testplan types is rebuilt on every run, so types added or removed since the last
    ' export are reflected. The active type is preselected.
    mExportSettingsHandler.ExportOptions.TestplanTypes.Clear()
    mExportSettingsHandler.ExportOptions.TestplanTypes.AddRange(TestplanTypeHandler.Instance.GetAll)
    mExportSettingsHandler.ExportOptions.DefaultTestplanType = TestplanTypeHandler.Instance.ActiveType
    ' The stamp cache is refreshed before the export, because the callbacks look up stamps and
    ' drawing elements through it.
    mStampHandler.UpdateObjectCache()
    Common.Export.ExportHandler.RunExport(mExportSettingsHandler.ExportOptions, SettingsHandler.GetHandler, AddressOf DataCallback, AddressOf HeaderCallback, AddressOf MetaDataCallback, AddressOf PDFCallback, AddressOf ValidationCallback, AddressOf AuthorDataRequestCallback, AddressOf ProjectDataRequestCallback)
    ' The options are persisted after the run, so any changes made during the export become the
    ' next defaults.
    mExportSettingsHandler.SaveExportOptions()
  End Sub

  ''' <summary>
  ''' Overwrites the stored defaults with the given arguments and runs the export without user
  ''' interaction. Returns the result of RunExportSilent. Because the options object is shared,
  ''' these values remain in ExportOptions for later runs.
  ''' </summary>
  Public Function ExportSilent(FileName As String, TestplanType As Common.TestplanTypes.TestplanType, CreatePDFOutput As Boolean, CreatePDFSource As Boolean, ExportAuthorData As Boolean, CalculateCommonTolerances As Boolean, CommonToleranceClass As String, ExcelTemplateFileName As String, HideWorksheet As Boolean) As Boolean
    mExportSettingsHandler.ExportOptions.DefaultAddCommonTolerances = CalculateCommonTolerances
    mExportSettingsHandler.ExportOptions.DefaultCustomToleranceActive = False
    mExportSettingsHandler.ExportOptions.DefaultToleranceClass = CommonToleranceClass
    mExportSettingsHandler.ExportOptions.DefaultExcelTemplateFile = ExcelTemplateFileName
    mExportSettingsHandler.ExportOptions.DefaultExportAuthorData = ExportAuthorData
    mExportSettingsHandler.ExportOptions.DefaultExportHeader = True
    mExportSettingsHandler.ExportOptions.DefaultExportPDF = CreatePDFOutput
    mExportSettingsHandler.ExportOptions.DefaultExportPDFSource = CreatePDFSource
    mExportSettingsHandler.ExportOptions.DefaultHideWorksheet = HideWorksheet
    mExportSettingsHandler.ExportOptions.DefaultPrefix = ""
    ' The extension includes its dot, so "out.xlsx" yields ".XLSX". The file type is then matched
    ' ignoring case. If no type matches, DefaultFileType becomes Nothing.
    Dim tmpFileType = IO.Path.GetExtension(FileName).ToUpperInvariant()
    mExportSettingsHandler.ExportOptions.DefaultFileType = ExportFileType.FileTypes.FirstOrDefault(Function(t) String.Equals(t.Extension, tmpFileType, StringComparison.OrdinalIgnoreCase))
    mExportSettingsHandler.ExportOptions.DefaultExportPath = IO.Path.GetDirectoryName(FileName)
    mExportSettingsHandler.ExportOptions.TargetFileName = FileName


    mExportSettingsHandler.ExportOptions.TestplanTypes.Clear()
    mExportSettingsHandler.ExportOptions.TestplanTypes.AddRange(TestplanTypeHandler.Instance.GetAll)
    mExportSettingsHandler.ExportOptions.DefaultTestplanType = TestplanType
    mStampHandler.UpdateObjectCache()
    Return Common.Export.ExportHandler.RunExportSilent(mExportSettingsHandler.ExportOptions, SettingsHandler.GetHandler, AddressOf DataCallback, AddressOf HeaderCallback, AddressOf MetaDataCallback, AddressOf PDFCallback, AddressOf ValidationCallback, AddressOf AuthorDataRequestCallback, AddressOf ProjectDataRequestCallback)
  End Function

  ''' <summary>
  ''' Each testplan type has its own project, looked up by the type's key.
  ''' </summary>
  Private Function ProjectDataRequestCallback(SelectedTestplanType As Common.TestplanTypes.TestplanType) As Project
    Return mApplication.ProjectHandler.GetProject(SelectedTestplanType.Key)
  End Function

  Private Function AuthorDataRequestCallback(SelectedTestplanType As Common.TestplanTypes.TestplanType, PDFFileName As String) As Byte()
    Dim tmpProject = mApplication.ProjectHandler.GetProject(SelectedTestplanType.Key)
    Return mApplication.ProjectHandler.GetProjectData(tmpProject, PDFFileName)
  End Function

  ''' <summary>
  ''' Re-reads every test step's stamp position from the drawing. Where the step's drawing element
  ''' still exists, it builds a fresh test step from that element and pairs it with the stored step
  ''' so the export can compare them. Steps with no drawing element produce no result entry. The
  ''' updated positions are saved to the project.
  ''' </summary>
  Private Function ValidationCallback(SelectedTestplanType As Common.TestplanTypes.TestplanType) As List(Of ExportValidationResult)
    Dim tmpResult As New List(Of ExportValidationResult)
    Dim tmpProject = mApplication.ProjectHandler.GetProject(SelectedTestplanType.Key)
    For Each oTestStep In tmpProject.TestSteps
      Dim tmpSymbol = mStampHandler.GetStamp(oTestStep.Number, SelectedTestplanType.Key)
      If tmpSymbol IsNot Nothing Then
        ' Stamp coordinates are scaled by 10: a stamp at (2.5, 4) is stored as (25, 40).
        oTestStep.StampPosition = New PointD(tmpSymbol.Position.X * 10, tmpSymbol.Position.Y * 10)
      End If

      Dim tmpDrawingElement = mStampHandler.GetDrawingElement(oTestStep.Number, SelectedTestplanType.Key)
      If tmpDrawingElement IsNot Nothing Then
        ' The stamp position used here is the refreshed one when a stamp was found. Otherwise it
        ' is the position already stored on the step.
        Dim tmpNewTestStep = mApplication.ProjectHandler.CreateTestStep(tmpDrawingElement, oTestStep.Number, oTestStep.MultiValue, oTestStep.StampAngle, oTestStep.StampPosition.ToPoint2D, oTestStep.Name, oTestStep.Page, oTestStep.TestStepType)
        tmpResult.Add(New ExportValidationResult(oTestStep, tmpNewTestStep))
      End If
    Next
    mApplication.ProjectHandler.SaveProject(tmpProject, SelectedTestplanType.Key)
    Return tmpResult
  End Function

  ''' <summary>
  ''' Writes up to three PDF copies of the active drawing and returns their paths through the ByRef
  ''' arguments. A path is only set when its PDF was written. Source and target are reset to ""
  ''' first, so a failed or disabled copy reports an empty path.
  ''' </summary>
  Private Sub PDFCallback(ExportOptions As ExportOptions, ByRef PDFFileSource As String, ByRef PDFFileTarget As String, ByRef PDFFileAuthor As String)
    Dim tmpFile As String = ""
    Dim tmpTargetFile = ExportOptions.TargetFileName
    PDFFileSource = ""
    PDFFileTarget = ""
    If ExportOptions.CreatePDF Then
      'additional ouput
      tmpFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(tmpTargetFile), System.IO.Path.GetFileNameWithoutExtension(tmpTargetFile) & ".pdf")
      If Me.ExportPDF(tmpFile, True) Then
        PDFFileTarget = tmpFile
      End If
    End If

    If ExportOptions.CreatePDFSource Then
      'additional ouput
      tmpFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(mInventorApplication.ActiveDocument.FullFileName), System.IO.Path.GetFileNameWithoutExtension(tmpTargetFile) & ".pdf")
      If Me.ExportPDF(tmpFile, True) Then
        PDFFileSource = tmpFile
      End If
    End If

    If ExportOptions.ExportAuthorData Then
      Dim oDocument = mInventorApplication.ActiveDocument
      ' The author copy adds the suffix "_Author" (for example "D:\out\plan_Author.pdf") and is
      ' written with the stamp layer hidden.
      tmpFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(tmpTargetFile), System.IO.Path.GetFileNameWithoutExtension(tmpTargetFile) & "_Author" & ".pdf")
      If Me.ExportPDF(tmpFile, True, True) Then
        PDFFileAuthor = tmpFile
      End If
    End If
  End Sub

  ''' <summary>
  ''' Builds the metadata list. Three fixed entries come first, with ids and ranks -1, -2 and -3:
  ''' source file name, source folder and common tolerance class. They are followed by every project
  ''' parameter, numbered from 1 in project order.
  ''' </summary>
  Private Function MetaDataCallback(ExportOptions As ExportOptions) As List(Of MetaDataInfo)
    Dim tmpMetaDatas As New List(Of MetaDataInfo)
    Dim tmpCounter As Integer = 0

    Dim tmpDefinition = New ParameterDefinition("SOURCEFILE")
    tmpDefinition.DisplayName = "SOURCEFILE"
    tmpDefinition.ParameterType = EnumParameterType.Text
    tmpDefinition.Rank = -1
    tmpDefinition.SourceType = SourceType.GetByKey(-1)
    Dim tmpTestplanParameter = New ProjectParameter(tmpDefinition)
    tmpTestplanParameter.Value = IO.Path.GetFileName(mInventorApplication.ActiveDocument.FullDocumentName)
    Dim tmpMetaData As New MetaDataInfo(-1, tmpTestplanParameter.Definition.DisplayName, tmpTestplanParameter.Value.ToString, tmpTestplanParameter.Definition)
    tmpMetaDatas.Add(tmpMetaData)

    tmpDefinition = New ParameterDefinition("SOURCEPATH")
    tmpDefinition.DisplayName = "SOURCEPATH"
    tmpDefinition.ParameterType = EnumParameterType.Text
    tmpDefinition.Rank = -2
    tmpDefinition.SourceType = SourceType.GetByKey(-1)
    tmpTestplanParameter = New ProjectParameter(tmpDefinition)
    tmpTestplanParameter.Value = IO.Path.GetDirectoryName(mInventorApplication.ActiveDocument.FullDocumentName)
    tmpMetaData = New MetaDataInfo(-2, tmpTestplanParameter.Definition.DisplayName, tmpTestplanParameter.Value.ToString, tmpTestplanParameter.Definition)
    tmpMetaDatas.Add(tmpMetaData)

    tmpDefinition = New ParameterDefinition("COMMONTOLERANCE")
    tmpDefinition.DisplayName = "COMMONTOLERANCE"
    tmpDefinition.ParameterType = EnumParameterType.Text
    tmpDefinition.Rank = -3
    tmpDefinition.SourceType = SourceType.GetByKey(-1)
    Dim tmpTestplanCommonToleranceParameter = New ProjectParameter(tmpDefinition)
    ' The value stays "" unless common tolerances are enabled and a tolerance class is selected.
    tmpTestplanCommonToleranceParameter.Value = ""
    If ExportOptions.AddCommonTolerances Then
      If ExportOptions.ToleranceClass IsNot Nothing Then
        tmpTestplanCommonToleranceParameter.Value = ExportOptions.ToleranceClass.Name
      End If
    End If
    tmpMetaData = New MetaDataInfo(-3, tmpTestplanCommonToleranceParameter.Definition.DisplayName, tmpTestplanCommonToleranceParameter.Value.ToString, tmpTestplanCommonToleranceParameter.Definition)
    tmpMetaDatas.Add(tmpMetaData)

    ' This uses the parameterless GetProject, whereas the other callbacks ask for the project of a
    ' specific testplan type.
    Dim tmpProject = mApplication.ProjectHandler.GetProject()
    ' When the setting is on, the parameters are refreshed and the project is saved before their
    ' values are read, so the export uses the refreshed values.
    If SettingsHandler.GetHandler.UpdateProjectParameter Then
      mApplication.ProjectHandler.UpdateProjectParameter(tmpProject.ProjectParameters)
      mApplication.ProjectHandler.SaveProject(tmpProject)
    End If

    For Each oTestplanParameter In tmpProject.ProjectParameters
      tmpCounter += 1
      Dim tmpValue As String = ""
      ' Parameters whose source type key is -2 are listed with their name and definition but an
      ' empty value.
      If oTestplanParameter.Definition.SourceType.Key <> -2 Then
        tmpValue = oTestplanParameter.Value.ToString
      End If
      tmpMetaData = New MetaDataInfo(tmpCounter, oTestplanParameter.Definition.DisplayName, tmpValue, oTestplanParameter.Definition)
      tmpMetaDatas.Add(tmpMetaData)
    Next
    Return tmpMetaDatas
  End Function

  ''' <summary>
  ''' Column names are ordered by their Position: columns at positions 3, 1, 2 are emitted in the
  ''' order of positions 1, 2, 3.
  ''' </summary>
  Private Function HeaderCallback() As String()
    Return DirectCast(SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("ExportSettingsHandler"), Common.Export.SettingsHandler).Columns.OrderBy(Function(c) c.Position).Select(Function(c) c.Name).ToArray
  End Function

  ''' <summary>
  ''' The rows come from the project of the testplan type chosen in the export options, formatted
  ''' according to the export settings' columns.
  ''' </summary>
  Private Function DataCallback(ExportOptions As ExportOptions) As List(Of String())
    Dim tmpSettingsHandler = DirectCast(SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("ExportSettingsHandler"), Common.Export.SettingsHandler)
    Dim tmpProject = mApplication.ProjectHandler.GetProject(ExportOptions.TestplanType.Key)
    Return tmpProject.GetTestStepData(ExportOptions, tmpSettingsHandler, False)
  End Function

  Private Function GetNumber(InventorObject As Object, TypeKey As String) As ObjectNumberInfo
    Return GetNumber(InventorObject, TypeKey, "NUMBER")
  End Function

  ''' <summary>
  ''' The attribute string can hold numbers for several types. This returns the first number whose
  ''' TypeKey matches, or Nothing if none does. The overload above reads the "NUMBER" attribute.
  ''' </summary>
  Private Function GetNumber(InventorObject As Object, TypeKey As String, AttributeName As String) As ObjectNumberInfo
    Return ObjectNumberInfo.GetNumbers(AttributeHelper.GetStringValue(AttributeName, InventorObject)).Where(Function(n) n.TypeKey = TypeKey).FirstOrDefault
  End Function

  ''' <summary>
  ''' Shorthand that leaves the stamp layer visible.
  ''' </summary>
  Private Function ExportPDF(FileName As String, Silent As Boolean)
    Return ExportPDF(FileName, Silent, False)
  End Function

  ''' <summary>
  ''' Saves a copy of the active drawing through a translator add-in, with the stamp layer shown or
  ''' hidden as requested, then restores the layer's visibility. Returns True only when the copy was
  ''' written. Any exception returns False.
  ''' </summary>
  Private Function ExportPDF(FileName As String, Silent As Boolean, HideSymbols As Boolean) As Boolean
    Dim tmpSuccess As Boolean = False
    Dim oLayerVisibility As Boolean = False
    Dim tmpLayerChanged As Boolean = False
    Dim oDrawingDocument As DrawingDocument = Nothing
    Try
      ' The translator add-in is looked up by its fixed id.
      Dim oTranslator As TranslatorAddIn = mInventorApplication.ApplicationAddIns.ItemById("{0AC6FD96-2F4D-42CE-8BE0-8AEA580399E4}")
      Dim oDocument As Document = mInventorApplication.ActiveDocument
      ' The layer's visibility is kept so it can be restored once the copy is written.
      ' A document that is not a drawing fails this cast and ends in the error branch.
      oDrawingDocument = DirectCast(oDocument, DrawingDocument)
      ' Visibility is set while each sheet is active in turn. The sheet that was active before is
      ' reactivated afterwards, so the user's view is unchanged. With HideSymbols False, the layer
      ' is forced visible even if it was hidden.
      Dim oLayer = mStampHandler.GetLayer(oDrawingDocument)
      If oLayer IsNot Nothing Then
        oLayerVisibility = oLayer.Visible
        tmpLayerChanged = True
        Dim tmpActiveSheet = oDrawingDocument.ActiveSheet
        For Each oSheet As Sheet In oDrawingDocument.Sheets
          oSheet.Activate()
          oLayer.Visible = Not HideSymbols
        Next
        tmpActiveSheet.Activate()
      End If
      Dim oContext As TranslationContext = mInventorApplication.TransientObjects.CreateTranslationContext
      oContext.Type = IOMechanismEnum.kFileBrowseIOMechanism
      Dim oOptions As NameValueMap = mInventorApplication.TransientObjects.CreateNameValueMap
      Dim oFile As DataMedium = mInventorApplication.TransientObjects.CreateDataMedium

      ' A sheet range is set only when the translator reports that it accepts options for this
      ' document.
      If oTranslator.HasSaveCopyAsOptions(oDocument, oContext, oOptions) Then
        oOptions.Value("Sheet_Range") = PrintRangeEnum.kPrintAllSheets
      End If
      oFile.FileName = FileName
      oTranslator.SaveCopyAs(oDocument, oContext, oOptions, oFile)

      'set layer to previous state
      oLayer = mStampHandler.GetLayer(oDrawingDocument)
      If oLayer IsNot Nothing Then
        Dim oActiveSheet = oDrawingDocument.ActiveSheet
        For Each oSheet As Sheet In oDrawingDocument.Sheets
          oSheet.Activate()
          oLayer.Visible = oLayerVisibility
        Next
        oActiveSheet.Activate()
      End If
      ' Success is set only after the copy was saved and the layer restored.
      tmpSuccess = True
    Catch ex As Exception
      ' Visibility is restored only if it had been changed before the failure. Errors during
      ' restoration are swallowed so that the original error is still reported.
      If tmpLayerChanged Then
        Try
          Dim tmpLayer = mStampHandler.GetLayer(oDrawingDocument)
          If tmpLayer IsNot Nothing Then
            Dim tmpSheet = oDrawingDocument.ActiveSheet
            For Each oSheet As Sheet In oDrawingDocument.Sheets
              oSheet.Activate()
              tmpLayer.Visible = oLayerVisibility
            Next
            tmpSheet.Activate()
          End If
        Catch
        End Try
      End If
      ' Every call shown here passes Silent as True, so failures are reported only through the
      ' False return value.
      If Not Silent Then
        ' The resource text has "{\n}" replaced by line breaks and "{ERROR}" replaced by the
        ' exception message.
        MessageBox.Show(My.Resources.Resources.Msg_ErrorPDFExport.Replace("{\n}", System.Environment.NewLine).Replace("{ERROR}", ex.Message), My.Resources.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
    End Try
    Return tmpSuccess
  End Function

End Class
