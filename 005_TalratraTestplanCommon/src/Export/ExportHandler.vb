' Exports a test plan to a semicolon-separated text file, to an Excel workbook copied from a
' template, or to a JALNENOR document, and can also write author data to a .tpp file beside the
' target. All plan data comes from caller-supplied delegates. RunExport drives the option,
' validation, success and error dialogs, while RunExportSilent builds its options from stored
' settings and reports only a Boolean. Both load settings handlers into the shared fields before
' calling ExportData, which picks the writer by file type; the JALNENOR path reads those fields,
' so they must be set first. JALNENOR characteristics are assembled per test step by reflection
' over configured mappings, translators and formulas.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports Talratra.Testplan.Common.Calculations
Imports Talratra.Testplan.Common.JALNENOR
Imports Talratra.Testplan.Common.Project
Imports Talratra.Testplan.Common.Properties
Imports Talratra.Testplan.Common.TestplanTypes
Imports Talratra.Testplan.Common.Resources
Imports Talratra.Testplan.Common.TestStep
Imports SpreadsheetLight

Namespace Talratra.Testplan.Common.Export

    ''' <summary>
    ''' Runs interactive and silent exports of a test plan to CSV, Excel or JALNENOR, with optional PDF
    ''' and author data files.
    ''' </summary>
    Public Class ExportHandler

        ''' <summary>
        ''' Shared across all calls and overwritten at the start of each run, so the most recent
        ''' run's handlers win; RunExportSilent does not assign this one, and it is read only on
        ''' paths that show forms.
        ''' </summary>
        Private Shared mFormSettingsHandler As Talratra.Testplan.Common.Forms.SettingsHandler
        ''' <summary>
        ''' Holds the parameter mappings and per-step value mappings that ExportToJALNENOR and
        ''' CreateJALNENORCharacteristics iterate.
        ''' </summary>
        Private Shared mJALNENORExportSettingsHandler As Talratra.Testplan.Common.Export.JALNENOR.SettingsHandler
        Private Shared mExportSettingsHandler As Talratra.Testplan.Common.Export.SettingsHandler

#Region "Common"

        ''' <summary>
        ''' Interactive flow: options dialog, then validation (with an optional override dialog),
        ''' then PDF creation, then data requests, then the export, then a success or error dialog.
        ''' Returning without a dialog means the user cancelled.
        ''' </summary>
        Public Shared Sub RunExport(ExportOptionsSettings As ExportOptionsSettings, ApplicationSettingsHandler As ISettingsHandler, DataRequestCallback As TestStepDataRequestHandler, HeaderDataRequestCallback As HeaderDataRequestHandler, MetaDataRequestCallback As MetaDataRequestHandler, CreatePDFCallback As CreatePDFRequestHandler, ValidationCallback As ValidationRequestHandler, AuthorDataRequestCallback As AuthorDataRequestHandler, ProjectDataRequestCallback As ProjectDataRequestHandler)

            ' The strings are lookup keys into the application's settings; the handlers are
            ' fetched on every call, so changed settings take effect on the next export.
            mFormSettingsHandler = ApplicationSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")
            mJALNENORExportSettingsHandler = ApplicationSettingsHandler.GetCustomSettingsHandlerByName("JALNENORExportSettingsHandler")
            ' CType fails with InvalidCastException if the handler under this key is not an Export
            ' SettingsHandler.
            mExportSettingsHandler = CType(ApplicationSettingsHandler.GetCustomSettingsHandlerByName("ExportSettingsHandler"), SettingsHandler)


            Dim optionsForm As New frmExportOptions(mFormSettingsHandler)

            ' The form starts from the stored options and may read further application settings
            ' through the handler.
            optionsForm.Init(ExportOptionsSettings, ApplicationSettingsHandler)

            ' Any dialog result other than OK ends the call without exporting or saving options.
            If optionsForm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' The chosen options are stored before validation runs, so they are kept even if
                ' the user then cancels at the validation dialog.
                ExportOptionsSettings.Update(optionsForm.ExportOptions)

                ' Validation depends only on the selected test plan type, not on the file type or
                ' other options.
                Dim validationResults As List(Of ExportValidationResult) = ValidationCallback.Invoke(optionsForm.ExportOptions.TestplanType)

                ' A single invalid result is enough to show the validation dialog; an empty list
                ' passes straight to the export.
                If validationResults.LongCount(Function(r As ExportValidationResult) Not r.Valid) > 0 Then

                    Dim validationForm As New frmExportValidation(mFormSettingsHandler)

                    validationForm.Init(validationResults)

                    ' Only Cancel stops here; any other dialog result continues the export despite
                    ' the invalid results.
                    If validationForm.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If

                End If

                ' These three names are filled through the ByRef parameters of the PDF callback;
                ' PDFAuthorFile is later handed to the author data request.
                Dim PDFSourceFile As String
                Dim PDFTargetFile As String
                Dim PDFAuthorFile As String

                ' The callback is made once when either PDF flag is set, and it produces both file
                ' names in that single call.
                If optionsForm.ExportOptions.CreatePDF Or optionsForm.ExportOptions.CreatePDFSource Then
                    CreatePDFCallback.Invoke(optionsForm.ExportOptions, PDFSourceFile, PDFTargetFile, PDFAuthorFile)
                End If


                ' Stays empty when no PDF was requested; the success dialog receives it as is.
                Dim pdfFileName As String = ""

                ' The finished PDF takes priority: with both flags set, the success dialog names
                ' the target file rather than the source.
                If optionsForm.ExportOptions.CreatePDF Then
                    pdfFileName = PDFTargetFile
                ElseIf optionsForm.ExportOptions.CreatePDFSource Then
                    pdfFileName = PDFSourceFile

                End If

                ' The data requests are inside the Try as well, so an exception thrown by a
                ' caller's callback is reported by the same handlers as one from the export.
                Try

                    Dim testStepData As List(Of String()) = DataRequestCallback.Invoke(optionsForm.ExportOptions)
                    Dim exportHeader As String() = HeaderDataRequestCallback.Invoke()
                    Dim exportMetaData As List(Of MetaDataInfo) = MetaDataRequestCallback.Invoke(optionsForm.ExportOptions)

                    Dim authorData() As Byte
                    ' Author data is requested only when the option is on; ExportData checks the
                    ' flag again together with a non-empty array before writing the file.
                    If optionsForm.ExportOptions.ExportAuthorData Then
                        authorData = AuthorDataRequestCallback.Invoke(optionsForm.ExportOptions.TestplanType, PDFAuthorFile)
                    End If

                    Dim projectData As Project.Project = Nothing

                    ' Only the JALNENOR writer uses the project; for CSV and Excel it stays
                    ' Nothing.
                    If optionsForm.ExportOptions.FileType.ExportFileType = EnumExportFileType.JALNENOR Then
                        projectData = ProjectDataRequestCallback.Invoke(optionsForm.ExportOptions.TestplanType)

                    End If

                    ' Silent False lets the JALNENOR path show its validation and error dialogs.
                    Dim isSuccess As Boolean = ExportData(testStepData, exportHeader, exportMetaData, authorData, optionsForm.ExportOptions, projectData, False)

                    If isSuccess Then

                        ' Read after ExportData because the Excel path replaces the target's
                        ' extension with the template's before writing.
                        Dim fileName As String = optionsForm.ExportOptions.TargetFileName

                        Dim successForm As New frmExportSuccess(mFormSettingsHandler)
                        ' Shows the export file and, when one was made, the PDF file chosen above.
                        successForm.Init(fileName, pdfFileName)
                        successForm.ShowDialog()
                    End If


                Catch ex As ExportException

                    ' ExportException carries the per-step errors collected by ExportToJALNENOR;
                    ' the list is shown in a modeless window.
                    Dim errorForm As New frmExportErrors(mFormSettingsHandler)
                    errorForm.Init(ex.ExportErrors)

                    errorForm.Show()

                Catch ex As Exception

                    ' The resource text uses {\n} for line breaks and {INNEREXCEPTION} for the
                    ' exception message, both replaced before display.
                    System.Windows.Forms.MessageBox.Show(My.Resources.Msg_ExportError.Replace("{\n}", Environment.NewLine).Replace("{INNEREXCEPTION}", ex.Message), My.Resources.Msg_TitleError, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)


                End Try

            End If

        End Sub


#End Region

#Region "SilentExport"

        ''' <summary>
        ''' Non-interactive variant: options come from the stored settings, and no dialog is shown.
        ''' Returns False on invalid validation, on any exception, or when ExportData reports
        ''' failure.
        ''' </summary>
        Public Shared Function RunExportSilent(ExportOptionsSettings As ExportOptionsSettings, ApplicationSettingsHandler As ISettingsHandler, DataRequestCallback As TestStepDataRequestHandler, HeaderDataRequestCallback As HeaderDataRequestHandler, MetaDataRequestCallback As MetaDataRequestHandler, CreatePDFCallback As CreatePDFRequestHandler, ValidationCallback As ValidationRequestHandler, AuthorDataRequestCallback As AuthorDataRequestHandler, ProjectDataRequestCallback As ProjectDataRequestHandler) As Boolean


            mJALNENORExportSettingsHandler = ApplicationSettingsHandler.GetCustomSettingsHandlerByName("JALNENORExportSettingsHandler")
            mExportSettingsHandler = CType(ApplicationSettingsHandler.GetCustomSettingsHandlerByName("ExportSettingsHandler"), SettingsHandler)

            ' The tolerance settings are needed to turn the stored option settings into a full
            ' ExportOptions object.
            Dim toleranceSettings As CommonTolerances.SettingsHandler = CType(ApplicationSettingsHandler.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler"), CommonTolerances.SettingsHandler)

            Dim options As ExportOptions = ExportOptionsSettings.ToExportOption(toleranceSettings)

            With options

                Dim validationResults As List(Of ExportValidationResult) = ValidationCallback.Invoke(.TestplanType)

                ' Unlike RunExport there is nobody to override invalid results, so any single
                ' invalid entry aborts the export.
                If validationResults.LongCount(Function(r As ExportValidationResult) Not r.Valid) > 0 Then

                    ' Validation is not successfull
                    Return False

                End If

                Dim PDFSourceFile As String
                Dim PDFTargetFile As String
                Dim PDFAuthorFile As String

                ' The PDF is still produced in silent mode; of the returned names, only
                ' PDFAuthorFile is used afterwards, for the author data request.
                If .CreatePDF Or .CreatePDFSource Then
                    CreatePDFCallback.Invoke(options, PDFSourceFile, PDFTargetFile, PDFAuthorFile)
                End If


                If .CreatePDF Then
                ElseIf .CreatePDFSource Then

                End If

                ' Every exception, including the ExportException for failed JALNENOR steps, makes
                ' the function return False.
                Try

                    Dim testStepData As List(Of String()) = DataRequestCallback.Invoke(options)
                    Dim exportHeader As String() = HeaderDataRequestCallback.Invoke()
                    Dim exportMetaData As List(Of MetaDataInfo) = MetaDataRequestCallback.Invoke(options)

                    Dim authorData() As Byte
                    If .ExportAuthorData Then
                        authorData = AuthorDataRequestCallback.Invoke(.TestplanType, PDFAuthorFile)
                    End If

                    Dim projectData As Project.Project = Nothing

                    ' As in RunExport, the project is loaded only for the JALNENOR file type.
                    If .FileType.ExportFileType = EnumExportFileType.JALNENOR Then
                        projectData = ProjectDataRequestCallback.Invoke(.TestplanType)

                    End If

                    ' Silent True suppresses the JALNENOR validation and error dialogs.
                    Dim isSuccess As Boolean = ExportData(testStepData, exportHeader, exportMetaData, authorData, options, projectData, True)

                    If isSuccess Then

                        Return True

                    End If


                Catch ex As Exception


                End Try

            End With

            ' Reached after a caught exception or when ExportData returned False.
            Return False

        End Function


#End Region

        ''' <summary>
        ''' Dispatches on the file type; ExportToJALNENOR may throw ExportException for per-step
        ''' failures.
        ''' </summary>
        Private Shared Function ExportData(Data As List(Of String()), Header As String(), MetaData As List(Of MetaDataInfo), AuthorData() As Byte, ExportOptions As ExportOptions, Project As Project.Project, Silent As Boolean) As Boolean

            ' Stays False for a file type that matches none of the cases below.
            Dim isSuccess As Boolean = False

            ' The CSV and Excel writers use the row data, header and metadata from the callbacks;
            ' the JALNENOR writer reads the project instead.
            Select Case ExportOptions.FileType.ExportFileType

                Case EnumExportFileType.CSV

                    isSuccess = ExportToCSV(Data, Header, ExportOptions)

                Case EnumExportFileType.Excel

                    isSuccess = ExportToXLSX(Data, Header, MetaData, ExportOptions)

                Case EnumExportFileType.JALNENOR

                    isSuccess = ExportToJALNENOR(ExportOptions, Project, Silent)

            End Select

            ' AndAlso short-circuits, so the .tpp file is written only after the main export
            ' succeeded, and a failed author write turns the overall result to False.
            If ExportOptions.ExportAuthorData AndAlso AuthorData IsNot Nothing AndAlso AuthorData.Length > 0 Then
                isSuccess = isSuccess AndAlso ExportAuthorData(AuthorData, ExportOptions)
            End If

            Return isSuccess

        End Function

        ''' <summary>
        ''' Writes the author bytes beside the target file under the same base name.
        ''' </summary>
        Private Shared Function ExportAuthorData(AuthorData() As Byte, ExportOptions As ExportOptions) As Boolean

            Dim isSuccess As Boolean = False

            ' Example: a target of C:\out\plan.csv gives C:\out\plan.tpp.
            Dim fileName As String = Path.GetFileNameWithoutExtension(ExportOptions.TargetFileName) & ".tpp"
            fileName = Path.Combine(Path.GetDirectoryName(ExportOptions.TargetFileName), fileName)

            Try

                ' An existing file is overwritten; any write error is caught and leaves the result
                ' False instead of propagating.
                File.WriteAllBytes(fileName, AuthorData)

                isSuccess = True

            Catch ex As Exception

            End Try


            Return isSuccess

        End Function

        ''' <summary>
        ''' Writes one line per row, with fields joined by semicolons and no quoting.
        ''' </summary>
        Private Shared Function ExportToCSV(Data As List(Of String()), Header As String(), ExportOptions As ExportOptions) As Boolean

            Dim isSuccess As Boolean = False

            Dim writer As StreamWriter

            Try

                ' FileMode.Create replaces an existing file of the same name.
                Dim fs As New FileStream(ExportOptions.TargetFileName, FileMode.Create)
                ' Uses the platform's default text encoding, not UTF-8 with a byte order mark.
                writer = New StreamWriter(fs, System.Text.Encoding.Default)

                ' The header line is optional; data rows follow in list order.
                If ExportOptions.ExportHeader Then

                    ' Aggregate joins the fields pairwise, e.g. {"No","Name","Value"} becomes
                    ' "No;Name;Value"; an empty array makes Aggregate throw
                    ' InvalidOperationException.
                    writer.WriteLine(Header.Aggregate(Function(ByVal a As String, ByVal b As String) a + ";" + b))

                End If

                For Each line As String() In Data

                    writer.WriteLine(line.Aggregate(Function(ByVal a As String, ByVal b As String) a + ";" + b))
                Next

                fs.Flush()

                isSuccess = True

            Catch ex As Exception

                Throw ex

            Finally
                ' Stays Nothing when the FileStream could not be created; closing the writer
                ' flushes its buffer and also closes the FileStream.
                If writer IsNot Nothing Then
                    writer.Close()
                End If
            End Try

            Return isSuccess

        End Function


        ''' <summary>
        ''' Copies the Excel template to the target location and fills its "Testplan" sheet with the
        ''' header, the rows, and a metadata block starting at row 5001.
        ''' </summary>
        Private Shared Function ExportToXLSX(Data As List(Of String()), Header As String(), MetaData As List(Of MetaDataInfo), ExportOptions As ExportOptions) As Boolean

            ' The target keeps its folder and base name but takes the template's extension, e.g.
            ' target C:\out\plan.csv with template T.xlsm becomes C:\out\plan.xlsm.
            Dim filename As String = Path.GetFileNameWithoutExtension(ExportOptions.TargetFileName) & Path.GetExtension(ExportOptions.TemplateFileName)
            filename = Path.Combine(Path.GetDirectoryName(ExportOptions.TargetFileName), filename)

            ' Written back into the options so RunExport shows the name that was actually written.
            ExportOptions.TargetFileName = filename


            ' Overwrites an existing file; any other sheets and formatting in the template carry
            ' over into the result.
            File.Copy(ExportOptions.TemplateFileName, ExportOptions.TargetFileName, True)

            Using oDocument As New SpreadsheetLight.SLDocument(ExportOptions.TargetFileName, "Testplan")

                ' A template without a "Testplan" sheet gets one added, and SpreadsheetLight makes
                ' the newly added sheet current.
                If oDocument.GetCurrentWorksheetName <> "Testplan" Then
                    oDocument.AddWorksheet("Testplan")
                End If

                ' Clears the current sheet, so content the template had on "Testplan" does not mix
                ' with the new data.
                oDocument.ClearCellContent()

                Dim hdr As String
                ' Despite its name, this counts columns: header values go into row 1, columns 1 to
                ' n.
                Dim rowIndex As Integer = 1

                For Each hdr In Header
                    oDocument.SetCellValue(1, rowIndex, hdr)
                    rowIndex += 1
                Next

                Dim line As String()
                Dim cal As String
                Dim colIndex As Integer

                Dim value As Double
                ' Data rows start at row 2, right below the header.
                Dim rowIndex2 As Integer = 2

                For Each line In Data

                    colIndex = 1
                    For Each cal In line

                        ' The first column is always stored as text, so a value such as "1.10" is
                        ' not turned into the number 1.1.
                        If colIndex = 1 Then
                            oDocument.SetCellValue(rowIndex2, colIndex, cal)
                        Else
                            ' Double.TryParse uses the current culture, so whether "0,5" or "0.5"
                            ' becomes the number 0.5 depends on the system locale; unparsable text
                            ' is stored as a string.
                            If Double.TryParse(cal, value) Then

                                oDocument.SetCellValue(rowIndex2, colIndex, value)
                            Else

                                oDocument.SetCellValue(rowIndex2, colIndex, cal)

                            End If
                        End If

                        colIndex += 1
                    Next

                    rowIndex2 += 1
                Next

                Dim m As MetaDataInfo

                ' Each metadata entry occupies row 5001 + Index: key, value, source type key and
                ' parameter type text in columns 1 to 4, e.g. Index 0 lands on row 5001.
                For Each m In MetaData

                    oDocument.SetCellValue(5000 + m.Index + 1, 1, m.Key)
                    ' Text values, and values without a definition, are written with a leading
                    ' apostrophe.
                    If m.Definition Is Nothing OrElse m.Definition.ParameterType = EnumParameterType.Text Then
                        oDocument.SetCellValue(5000 + m.Index + 1, 2, "'" & m.Value)
                    Else
                        oDocument.SetCellValue(5000 + m.Index + 1, 2, m.Value)
                    End If

                    If m.Definition IsNot Nothing Then
                        oDocument.SetCellValue(5000 + m.Index + 1, 3, m.Definition.SourceType.Key)
                        oDocument.SetCellValue(5000 + m.Index + 1, 4, ConvertMetaParameterType(m.Definition.ParameterType))
                    Else
                        ' -1 marks the missing source type, and the type column is then written as
                        ' TEXT.
                        oDocument.SetCellValue(5000 + m.Index + 1, 3, -1)
                        oDocument.SetCellValue(5000 + m.Index + 1, 4, ConvertMetaParameterType(EnumParameterType.Text))
                    End If

                Next

                ' Before hiding "Testplan", the first other sheet is selected, because Excel does
                ' not allow the active sheet to be hidden.
                If ExportOptions.HideWorksheet Then

                    For Each sheetName As String In oDocument.GetSheetNames

                        If Not String.Equals(sheetName, "Testplan", StringComparison.OrdinalIgnoreCase) Then
                            oDocument.SelectWorksheet(sheetName)

                            Exit For
                        End If
                    Next


                    oDocument.HideWorksheet("Testplan")

                End If

                ' Saves to the copied target file opened above, not to the template.
                oDocument.Save()


            End Using

            ' Any failure throws instead of returning False.
            Return True

        End Function

        ''' <summary>
        ''' Maps the parameter type to the upper-case name stored in column 4 of the metadata block;
        ''' any value not listed falls back to "TEXT".
        ''' </summary>
        Private Shared Function ConvertMetaParameterType(ParameterType As Project.EnumParameterType) As String

            Dim d As String = "TEXT"

            Select Case ParameterType

                Case EnumParameterType.Bool
                    d = "BOOL"
                Case EnumParameterType.Date
                    d = "DATE"
                Case EnumParameterType.Double
                    d = "DOUBLE"
                Case EnumParameterType.Integer
                    d = "INTEGER"
                Case EnumParameterType.Text
                    d = "TEXT"
            End Select

            Return d

        End Function

        ''' <summary>
        ''' Builds the JALNENOR document: project parameters first, then one or more characteristics per
        ''' test step.
        ''' </summary>
        Private Shared Function ExportToJALNENOR(ExportOptions As ExportOptions, Project As Project.Project, Silent As Boolean) As Boolean

            ' Filled in two passes, project parameters and then characteristics, and written to
            ' disk only by the Save call further down.
            Dim jalnenor As New JALNENORDocument

            ' Must run before ExportOptions.ToleranceClass is read for the characteristics below.
            ExportOptions.UpdateCustomToleranceClass()

            ' JALNENOR Settings / Basic Information
            For Each optionMapping In mJALNENORExportSettingsHandler.ParameterMappings

                ' Matches on the definition key and takes the first match; if the project has no
                ' such parameter, the mapped JALNENOR fields keep their defaults.
                Dim parameter As ProjectParameter = (From p As ProjectParameter In Project.ProjectParameters
                                                     Where p.Definition.Key = optionMapping.Parameter.Key).FirstOrDefault

                If parameter IsNot Nothing Then

                    For Each jalnenorValue In optionMapping.JALNENORValues
                        ' String-typed JALNENOR fields get the parameter value as text; all other
                        ' fields get the value unchanged.
                        If jalnenorValue.Property.PropertyType Is GetType(String) Then

                            jalnenorValue.Property.SetValue(jalnenor, parameter.Value.ToString)
                        Else

                            jalnenorValue.Property.SetValue(jalnenor, parameter.Value)
                        End If
                    Next

                End If


            Next


            ' JALNENOR Data

            Dim exportError As New List(Of ExportErrorInfo)

            ' Sorts the project's own list in place, so characteristics appear in step-number
            ' order and the caller's project keeps the new order.
            Project.TestSteps.Sort(New SortTestStepByNumber)

            For Each testStep As TestStepBase In Project.TestSteps

                Try

                    ' The called function has no declared return type, so its Object result is
                    ' cast back to the list.
                    Dim characteristics As List(Of JALNENORCharacteristic) = CType(CreateJALNENORCharacteristics(testStep, ExportOptions.ToleranceClass), List(Of JALNENORCharacteristic))

                    ' Steps whose type has no mapped JALNENOR targets, or whose values were all
                    ' skipped, add nothing.
                    If characteristics Is Nothing OrElse characteristics.Count = 0 Then
                        Continue For
                    End If

                    jalnenor.Characteristics.AddRange(characteristics)

                Catch ex As Exception

                    ' The step is identified by its number and the display name of its step type;
                    ' processing continues with the next step.
                    exportError.Add(New ExportErrorInfo(testStep.Number, TestStepInfo.GetByType(testStep.TestStepType).DisplayName, ex.Message, Nothing))

                End Try


            Next


            ' Errors from all steps are collected first and thrown together, and this happens
            ' before Save, so no JALNENOR file is written when any step fails.
            If exportError.Count > 0 Then

                Throw New ExportException(exportError)

            End If


            ' The target file name is used unchanged, since only the Excel path rewrites its
            ' extension.
            Dim result As Talratra.Testplan.Common.JALNENOR.SaveResult = jalnenor.Save(ExportOptions.TargetFileName)

            ' In interactive mode a save with warnings still counts as success once the dialog is
            ' closed, but a failed validation counts as failure. In silent mode both fall through to
            ' True.
            Select Case result.ResultType

                Case EnumSaveResultType.SuccessWithWarning, EnumSaveResultType.ValidationFailed

                    If Not Silent Then
                        Dim form As New frmJALNENORValidation(mFormSettingsHandler)
                        form.Init(result)
                        form.ShowDialog()

                        ' The dialog is modal, and its result does not change the outcome: only
                        ' SuccessWithWarning returns True.
                        Return (result.ResultType = EnumSaveResultType.SuccessWithWarning)
                    End If

                Case EnumSaveResultType.Success

                Case EnumSaveResultType.UnexpectedFailure

                    If Not Silent Then
                        ' The {\n} and {MESSAGE} placeholders are replaced before display; silent
                        ' mode skips the message but still returns False.
                        MessageBox.Show(My.Resources.Msg_Error_JALNENORUnexpected.Replace("{\n}", Environment.NewLine).Replace("{MESSAGE}", result.Exception.Message), My.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    Return False

            End Select

            ' Success, and in silent mode SuccessWithWarning and ValidationFailed, end up here.
            Return True


        End Function

        ''' <summary>
        ''' Produces the characteristics of one step, one per reading and value type, using the
        ''' mappings for its step type that have JALNENOR targets.
        ''' </summary>
        Private Shared Function CreateJALNENORCharacteristics(testStep As TestStepBase, toleranceClass As CommonTolerances.ClassInfo)

            ' Starts empty; a step with no matching mappings yields this empty list.
            Dim characteristics As New List(Of JALNENORCharacteristic)

            ' Only mappings for this step's type that write at least one JALNENOR field take part.
            Dim mappings As List(Of JALNENOR.MappingInfo) = (From m As JALNENOR.MappingInfo In mJALNENORExportSettingsHandler.Mappings
                                                        Where m.Value.TypeInfo.TestStepType = testStep.TestStepType AndAlso m.JALNENORValues.Count > 0).ToList
            ' Each distinct TypeInfo among those mappings is one value type and produces its own
            ' characteristic per reading.
            Dim numberOfTypes As Integer = mappings.GroupBy(Function(m As JALNENOR.MappingInfo) m.Value.TypeInfo).Count

            ' Expected number of characteristics, e.g. MultiValue 3 with 2 value types gives 6.
            Dim numberOfReadings As Integer = testStep.MultiValue * numberOfTypes
            Dim currentReading As Integer = 1

            ' With more than one reading in total, numeric step numbers get a reading suffix, e.g.
            ' MultiValue 1 with 2 types still counts as multi-value.
            Dim isMultiValue As Boolean = (testStep.MultiValue > 1) Or (numberOfTypes > 1)


            ' Each pass visits every value type once and gives each created characteristic the
            ' next reading number; skipped values lower the expected count. Example: MultiValue 2,
            ' 2 types, one with nominal value 0: expected 4; pass 1 creates reading 1 and lowers
            ' the count to 3; pass 2 creates reading 2 and lowers it to 2; the loop stops at 3 > 2
            ' with two characteristics. With no mappings the expected count is 0 and the single
            ' pass does nothing.
            Do
                For Each valueMapping In mappings.GroupBy(Function(m As Talratra.Testplan.Common.Export.JALNENOR.MappingInfo) m.Value.TypeInfo)

                    Dim ignoreValue As Boolean = False

                    If numberOfTypes > 0 Then

                        ' Bei Typen: Soll Null-Werte ignorieren

                        Dim mapping As Talratra.Testplan.Common.Export.JALNENOR.MappingInfo = valueMapping.FirstOrDefault

                        ' Only value types whose export property is a NominalValue are checked; a
                        ' nominal value that is missing or not above 0 skips the type in this
                        ' pass.
                        If mapping.Value.TypeInfo.ExportProperty IsNot Nothing AndAlso mapping.Value.TypeInfo.ExportProperty.PropertyType Is GetType(NominalValue) Then

                            Dim nValue As NominalValue = CType(mapping.Value.TypeInfo.ExportProperty.GetValue(testStep, Nothing), NominalValue)

                            If nValue IsNot Nothing AndAlso (Not nValue.Value.HasValue OrElse nValue.Value <= 0) Then

                                numberOfReadings -= 1

                                ignoreValue = True
                            End If

                        End If

                    End If


                    Dim t As JALNENORCharacteristic

                    If Not ignoreValue Then

                        ' All mappings of this value type are passed, so one characteristic
                        ' collects every mapped JALNENOR field of the type.
                        t = CreateJALNENORCharacteristic(testStep, currentReading, isMultiValue, toleranceClass, valueMapping.ToList)

                        If t IsNot Nothing Then

                            characteristics.Add(t)
                            currentReading += 1

                        Else
                            ' A type that produced no characteristic lowers the expected count, so
                            ' the Do loop cannot run on forever waiting for it.
                            numberOfReadings -= 1

                        End If

                    End If

                Next
            Loop While currentReading <= numberOfReadings

            Return characteristics

        End Function

        ''' <summary>
        ''' Resolves each mapping's source value (a step property, a step member reached by
        ''' reflection, or a calculation result) and writes it to the mapping's JALNENOR fields.
        ''' Returns Nothing when no mapping produced a value.
        ''' </summary>
        Private Shared Function CreateJALNENORCharacteristic(testStep As TestStepBase, currentMultiValue As Integer, isMultiValue As Boolean, toleranceClass As CommonTolerances.ClassInfo, mappings As List(Of JALNENOR.MappingInfo))

            Dim characteristic As JALNENORCharacteristic = Nothing

            ' Values
            Dim relation As JALNENOR.MappingInfo

            ' Export Item Type

            Dim childItem As Object = Nothing
            Dim sourceValue As Object = Nothing

            Dim childPropertyName As String = ""
            Dim childPropertyDefinition As Reflection.PropertyInfo
            Dim childTranslator As TranslatorBase

            Dim isText As Boolean = False

            ' The export type of the step is passed to the translators when a target field is
            ' written below.
            Dim exportType As ExportTypeInfo = (From t As ExportTypeInfo In ExportTypeInfo.TypeList
                                                Where t.TestStepType = testStep.TestStepType).FirstOrDefault

            For Each relation In mappings

                ' Reset for each relation so that a value from the previous mapping cannot be
                ' written under the next one.
                childItem = Nothing
                sourceValue = Nothing
                childPropertyName = ""
                childPropertyDefinition = Nothing
                childTranslator = Nothing

                isText = False

                If relation.Value IsNot Nothing Then

                    Select Case relation.Value.ValueType
                        Case EnumExportValueType.Property

                            ' Wert ist eine Proeprty eines Pruefschrittes

                            ' Property des Prüfschritts
                            Dim stepProperty As TestStepProperty = (From p As TestStepProperty In testStep.PropertyValues
                                                                    Where p.Definition Is CType(relation.Value, ExportValueProperty).PropertyDefinition).FirstOrDefault

                            ' A step that lacks the mapped property contributes nothing for this
                            ' relation.
                            If stepProperty Is Nothing Then
                                Continue For

                            End If

                            Dim propertyDefinition As ExportValueProperty = CType(relation.Value, ExportValueProperty)


                            ' Value für MMS-Property mappen

                            Select Case propertyDefinition.PropertyDefinition.PropertyType

                                Case EnumPropertyType.Check

                                    ' boolean
                                    If stepProperty.ValueBoolean.HasValue Then
                                        sourceValue = stepProperty.ValueBoolean.Value
                                    End If

                                Case EnumPropertyType.Float

                                    ' double
                                    If stepProperty.ValueDouble.HasValue Then
                                        sourceValue = stepProperty.ValueDouble
                                    End If


                                Case EnumPropertyType.Integer

                                    ' int
                                    If stepProperty.ValueInteger.HasValue Then
                                        sourceValue = stepProperty.ValueInteger
                                    End If

                                Case EnumPropertyType.List

                                    ' Enum
                                    If stepProperty.ValueList IsNot Nothing AndAlso Not stepProperty.ValueList.IsUndefinedValue Then
                                        ' A list value flagged as undefined is treated the same as
                                        ' no value.
                                        sourceValue = stepProperty.ValueList

                                    End If

                                Case EnumPropertyType.Text

                                    ' text
                                    isText = True

                                    If Not String.IsNullOrEmpty(stepProperty.ValueText) Then

                                        sourceValue = stepProperty.ValueText
                                    End If

                            End Select
                        Case EnumExportValueType.TestStep

                            ' Prüfschritt
                            Dim valueDefinition As ExportValueTestStep = CType(relation.Value, ExportValueTestStep)
                            childTranslator = valueDefinition.Translator

                            childPropertyDefinition = valueDefinition.ChildProperty

                            ' The member chain is read from up to three levels: the step member,
                            ' an optional child member, and an optional member of that child, with
                            ' childItem holding the deepest value reached.
                            sourceValue = valueDefinition.ValueProperty.GetValue(testStep, Nothing)   ' = properties of TestStep

                            If sourceValue IsNot Nothing AndAlso valueDefinition.ChildProperty IsNot Nothing Then

                                childPropertyName = valueDefinition.ChildProperty.Name
                                childItem = valueDefinition.ChildProperty.GetValue(sourceValue, Nothing)   ' = properties of Measured Value

                            End If

                            If childItem IsNot Nothing AndAlso valueDefinition.NextChildProperty IsNot Nothing Then

                                childPropertyName = valueDefinition.NextChildProperty.Name
                                childItem = valueDefinition.NextChildProperty.GetValue(childItem, Nothing)

                            End If

                            ' A step number used as a value gets the reading suffix when there are
                            ' several readings, e.g. number 12 for reading 2 becomes "12.2".
                            If valueDefinition.IsNumber Then

                                If isMultiValue Then
                                    sourceValue = sourceValue.ToString & "." & currentMultiValue.ToString
                                Else
                                    sourceValue = sourceValue.ToString
                                End If

                            End If

                            ' The deepest member that is defined decides whether the value counts
                            ' as text.
                            Dim pt As Type = valueDefinition.ValueProperty.PropertyType

                            If valueDefinition.ChildProperty IsNot Nothing Then
                                pt = valueDefinition.ChildProperty.PropertyType
                            End If

                            If valueDefinition.NextChildProperty IsNot Nothing Then
                                pt = valueDefinition.NextChildProperty.PropertyType
                            End If

                            isText = pt Is GetType(String)
                        Case EnumExportValueType.Calculation

                            ' Berechnung
                            Dim valueDefinition As ExportValueCalculation = CType(relation.Value, ExportValueCalculation)


                            isText = valueDefinition.Calculation.ResultType = EnumResultType.Text

                            ' Each name found in the formula has to be resolved to a value of this
                            ' step before the formula can be evaluated.
                            Dim calculationParameter As List(Of String) = CalculationSolver.GetParametersFromFormula(valueDefinition.Calculation.Formula)
                            Dim testValues As TestValue
                            Dim calculationValues As New List(Of TestValue)

                            For Each calculationParam As String In calculationParameter

                                ' Names are compared case-insensitively, so a parameter that
                                ' occurs several times in the formula is resolved only once.
                                If calculationValues.LongCount(Function(v As TestValue) String.Equals(v.ExportValue.CalculationShortName, calculationParam, StringComparison.OrdinalIgnoreCase)) = 0 Then

                                    Dim pSource As Object = Nothing
                                    ' The parameter is looked up among the values of the type. Any
                                    ' exception on the way, including one for an unknown name,
                                    ' ends this step and is recorded by ExportToJALNENOR as an error
                                    ' for the step.
                                    Dim exportValue As ExportValueBase = valueDefinition.TypeInfo.Values.FirstOrDefault(Function(v As ExportValueBase) String.Equals(calculationParam, v.CalculationShortName, StringComparison.OrdinalIgnoreCase))

                                    testValues = New TestValue(exportValue)

                                    Select Case exportValue.ValueType

                                        Case EnumExportValueType.TestStep

                                            Dim pValue As ExportValueTestStep = CType(exportValue, ExportValueTestStep)

                                            ' Resolves the parameter through the same member chain
                                            ' as the TestStep case above.
                                            pSource = pValue.ValueProperty.GetValue(testStep, Nothing)   ' = properties of TestStep

                                            If pSource IsNot Nothing AndAlso pValue.ChildProperty IsNot Nothing Then

                                                childPropertyName = pValue.ChildProperty.Name
                                                childItem = pValue.ChildProperty.GetValue(pSource, Nothing)   ' = properties of Measured Value

                                            End If

                                            If childItem IsNot Nothing AndAlso pValue.NextChildProperty IsNot Nothing Then

                                                childPropertyName = pValue.NextChildProperty.Name
                                                childItem = pValue.NextChildProperty.GetValue(childItem, Nothing)

                                            End If

                                            If pValue.IsNumber Then

                                                If isMultiValue Then
                                                    pSource = pSource.ToString & "." & currentMultiValue.ToString
                                                Else
                                                    pSource = pSource.ToString
                                                End If

                                            End If

                                            ' Translate
                                            If pValue.Translator IsNot Nothing Then
                                                ' With a translator, the translator's native result
                                                ' replaces the raw value; without one, the child
                                                ' member's value is used when a child member is
                                                ' defined.
                                                pSource = pValue.Translator.TranslateNative(testStep, pSource, childPropertyName, toleranceClass, pValue.TypeInfo)
                                            Else
                                                If pSource IsNot Nothing AndAlso pValue.ChildProperty IsNot Nothing Then

                                                    pSource = childItem

                                                End If

                                            End If


                                            ' The value is stored in the TestValue slot that
                                            ' matches its runtime type; Double, Integer, String
                                            ' and enum values are handled, and any other type
                                            ' leaves the TestValue without a value.
                                            If pSource IsNot Nothing Then

                                                If pSource.GetType Is GetType(Double) Then
                                                    testValues.ValueDouble = pSource
                                                End If

                                                If pSource.GetType Is GetType(Integer) Then
                                                    testValues.ValueInteger = pSource
                                                End If


                                                If pSource.GetType Is GetType(String) Then
                                                    testValues.ValueText = pSource
                                                End If

                                                If pSource.GetType.IsEnum Then
                                                    ' An enum value is turned into its IEnumTypeInfo
                                                    ' entry by matching the entry's Id.
                                                    testValues.ValueList = (From e As IEnumTypeInfo In EnumTypeInfoHelper.GetValuesByType(pSource.GetType)
                                                                            Where e.Id = pSource).FirstOrDefault

                                                End If

                                            End If


                                        Case EnumExportValueType.Property
                                            Dim pValue As ExportValueProperty = CType(exportValue, ExportValueProperty)
                                            Dim stepProperty As TestStepProperty = (From p As TestStepProperty In testStep.PropertyValues
                                                                                    Where p.Definition Is pValue.PropertyDefinition).FirstOrDefault
                                            If stepProperty Is Nothing Then
                                                ' Continue For here moves on to the next formula
                                                ' parameter, so a step lacking the property leaves
                                                ' that parameter without a TestValue.
                                                Continue For

                                            End If


                                            Select Case pValue.PropertyDefinition.PropertyType

                                                Case EnumPropertyType.Check

                                                    ' boolean
                                                    If stepProperty.ValueBoolean.HasValue Then
                                                        testValues.ValueBoolean = stepProperty.ValueBoolean.Value
                                                    End If

                                                Case EnumPropertyType.Float

                                                    ' double
                                                    If stepProperty.ValueDouble.HasValue Then
                                                        testValues.ValueDouble = stepProperty.ValueDouble.Value
                                                    End If


                                                Case EnumPropertyType.Integer

                                                    ' int
                                                    If stepProperty.ValueInteger.HasValue Then
                                                        testValues.ValueInteger = stepProperty.ValueInteger.Value
                                                    End If

                                                Case EnumPropertyType.List

                                                    ' Enum
                                                    If stepProperty.ValueList IsNot Nothing AndAlso Not stepProperty.ValueList.IsUndefinedValue Then
                                                        testValues.ValueList = stepProperty.ValueList

                                                    End If

                                                Case EnumPropertyType.Text

                                                    ' text
                                                    If Not String.IsNullOrEmpty(stepProperty.ValueText) Then

                                                        testValues.ValueText = stepProperty.ValueText
                                                    End If

                                            End Select


                                    End Select

                                    ' Added even when no slot was filled, so the solver receives
                                    ' an entry for every resolved parameter name.
                                    calculationValues.Add(testValues)

                                End If


                            Next

                            ' The formula result itself becomes the source value for the JALNENOR
                            ' fields.
                            sourceValue = CalculationSolver.CreateExpression(valueDefinition.Calculation.Formula, calculationValues).Evaluate
                            ' Cleared so the writing step below uses the formula result rather
                            ' than a child value left over from parameter resolution.
                            childItem = Nothing


                    End Select

                    ' A relation without a value writes nothing; the characteristic is created by
                    ' the first relation that has one.
                    If sourceValue IsNot Nothing Then

                        If characteristic Is Nothing Then
                            characteristic = New JALNENORCharacteristic

                        End If

                        ' Each target field starts again from the unmapped value, so mapping the
                        ' value for one field does not change what the next field receives.
                        Dim rawSourceValue As Object = sourceValue
                        Dim rawChildItem As Object = childItem

                        For Each jalnenorValue As ValueInfo In relation.JALNENORValues

                            sourceValue = rawSourceValue
                            childItem = rawChildItem

                            ' When both sides have predefined values, the list entry whose Id
                            ' equals the child value (or, without one, the source value) picks the
                            ' JALNENOR target.
                            If jalnenorValue.HasPredefindedValues AndAlso relation.Value.HasPredefinedValues Then

                                Dim mapping As ValueMappingInfo = (From m As ValueMappingInfo In relation.ValueMappings
                                                                   Where m.JALNENORValue Is jalnenorValue AndAlso m.SourceValueList.Id = IIf(childItem IsNot Nothing, childItem, sourceValue)).FirstOrDefault

                                ' A source value with no target mapping leaves only this JALNENOR field
                                ' unset; the other fields of the relation are still written.
                                If mapping Is Nothing OrElse mapping.TargetValue Is Nothing Then
                                    Continue For
                                End If

                                sourceValue = mapping.TargetValue    ' From JALNENOR
                                ' childItem follows the mapped value so that the child-property
                                ' branch below writes the mapped value as well.
                                childItem = sourceValue


                            ElseIf jalnenorValue.HasPredefindedValues Then

                                ' A target with predefined values but a free-text source is
                                ' matched by text, ignoring case; non-text sources are passed on
                                ' unmapped.
                                If isText Then

                                    Dim mapping As ValueMappingInfo = (From m As ValueMappingInfo In relation.ValueMappings
                                                                       Where m.JALNENORValue Is jalnenorValue AndAlso String.Equals(m.SourceValueText, CStr(IIf(childItem IsNot Nothing, childItem, sourceValue)), StringComparison.OrdinalIgnoreCase)).FirstOrDefault

                                    If mapping Is Nothing OrElse mapping.TargetValue Is Nothing Then
                                        Continue For
                                    End If

                                    sourceValue = mapping.TargetValue    ' From JALNENOR
                                    childItem = sourceValue

                                End If

                            End If

                            ' The translator is used only for String and Nullable(Of Double)
                            ' target fields, calling Translate or TranslateNative to match; only
                            ' the TestStep value type sets a translator.
                            If childTranslator IsNot Nothing AndAlso jalnenorValue.Property.PropertyType Is GetType(String) Then

                                sourceValue = childTranslator.Translate(testStep, sourceValue, childPropertyName, toleranceClass, exportType)

                            ElseIf childTranslator IsNot Nothing AndAlso jalnenorValue.Property.PropertyType Is GetType(Nullable(Of Double)) Then
                                sourceValue = childTranslator.TranslateNative(testStep, sourceValue, childPropertyName, toleranceClass, exportType)

                            Else

                                ' Without a suitable translator, a value reached through a child
                                ' member is written as the child's value rather than the parent
                                ' object.
                                If sourceValue IsNot Nothing AndAlso childPropertyDefinition IsNot Nothing Then

                                    sourceValue = childItem

                                End If

                            End If


                            ' Reflection sets the field; a value of the wrong type throws, and
                            ' ExportToJALNENOR records this as an error for the step.
                            jalnenorValue.Property.SetValue(characteristic, sourceValue)


                        Next

                    End If

                End If


            Next

            ' Nothing when no relation had a value, which CreateJALNENORCharacteristics counts as
            ' a skipped reading.
            Return characteristic

        End Function

        ''' <summary>
        ''' Returns the author data bytes, which ExportAuthorData writes to the .tpp file; an empty
        ''' or Nothing result writes no file.
        ''' </summary>
        Public Delegate Function AuthorDataRequestHandler(SelectedTestplanType As TestplanType, PDFFileName As String) As Byte()

        ''' <summary>
        ''' Creates the PDF and returns the source, target and author file names through the ByRef
        ''' parameters.
        ''' </summary>
        Public Delegate Sub CreatePDFRequestHandler(ExportOptions As ExportOptions, ByRef PDFFileSource As String, ByRef PDFFileTarget As String, ByRef PDFFileAuthor As String)

        ''' <summary>
        ''' Header fields, written as the first CSV line or row 1 of the Excel sheet.
        ''' </summary>
        Public Delegate Function HeaderDataRequestHandler() As String()

        ''' <summary>
        ''' Metadata entries for the Excel export, placed starting at row 5001 by their Index.
        ''' </summary>
        Public Delegate Function MetaDataRequestHandler(ExportOptions As ExportOptions) As List(Of MetaDataInfo)

        ''' <summary>
        ''' The project whose parameters and test steps are exported to JALNENOR; its test step list
        ''' is sorted in place during the export.
        ''' </summary>
        Public Delegate Function ProjectDataRequestHandler(SelectedTestplanType As TestplanType) As Project.Project

        ''' <summary>
        ''' One String array per row; the Excel export keeps the first field as text and stores the
        ''' others as numbers where they parse.
        ''' </summary>
        Public Delegate Function TestStepDataRequestHandler(ExportOptions As ExportOptions) As List(Of String())

        ''' <summary>
        ''' Every result with Valid False counts as a failed check.
        ''' </summary>
        Public Delegate Function ValidationRequestHandler(SelectedTestplanType As TestplanType) As List(Of ExportValidationResult)

    End Class

End Namespace
