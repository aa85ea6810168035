' Stores inspection-plan projects inside the active Inventor document and turns drawing
' annotations into test steps. All projects of a document live in one string attribute named
' PROJECT. It holds the XML of a TestplanDataStore with one Testplan row per testplan type key,
' and each row's ProjectData bytes are written and read by ProjectFactory. Every read or write of
' these projects goes through LoadTestplanStore and SaveTestplanStore, always against the
' application's active document. CreateTestStep dispatches on the element type to creators that
' parse dimensions, notes, frames and symbols into nominal values, deviations, precisions and
' units.
Imports Inventor
Imports System.Text
Imports System.Globalization
Imports Talratra.Standards
Imports Talratra.Testplan.Common.Project
Imports Talratra.Testplan.Common.Files
Imports Talratra.Testplan.Common.TestStep
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.Units
Imports Talratra.Testplan.Common.Symbols
Imports System.IO
Imports System.Drawing

''' <summary>
''' Keeps no project between calls. Each public method reloads the project from the active document,
''' so a Project obtained earlier is persisted only when it is passed back to SaveProject or
''' SaveTestStep.
''' </summary>
Public Class ProjectHandler

#Region "Private Variables"

    ''' <summary>
    ''' Supplies the parameter definitions used to seed a new project, and is handed to the factory
    ''' together with the properties handler.
    ''' </summary>
    Private mProjectParameterSettingsHandler As Common.Project.SettingsHandler
    Private mPropertiesSettingsHandler As Common.Properties.SettingsHandler

    Private mSettingsHandler As SettingsHandler

    Private mInventorApplication As Inventor.Application

    ''' <summary>
    ''' Converts Project objects to and from the byte blobs stored in each Testplan row.
    ''' </summary>
    Private mProjectFactory As Common.Project.ProjectFactory

#End Region 'Private Variables

#Region "Constructors"

    ''' <summary>
    ''' Both custom handlers are fetched by name from the shared SettingsHandler singleton. A
    ''' handler registered under either name with another type makes the CType cast throw. The
    ''' factory is built only after both handlers are resolved.
    ''' </summary>
    Public Sub New(ByVal InventorApplication As Inventor.Application)
        mInventorApplication = InventorApplication

        mSettingsHandler = SettingsHandler.GetHandler

        mPropertiesSettingsHandler = CType(mSettingsHandler.GetCustomSettingsHandlerByName("PropertiesSettingsHandler"), Common.Properties.SettingsHandler)
        mProjectParameterSettingsHandler = CType(mSettingsHandler.GetCustomSettingsHandlerByName("ProjectSettingsHandler"), Common.Project.SettingsHandler)

        mProjectFactory = New ProjectFactory(mProjectParameterSettingsHandler, mPropertiesSettingsHandler)
    End Sub

#End Region 'Constructors

#Region "Public Methods"

    Function DocumentRequiresUpdate()
        Dim lDocument As Inventor.Document = mInventorApplication.ActiveDocument
        Return DocumentRequiresUpdate(lDocument)
    End Function

    ''' <summary>
    ''' Returns True only for a drawing that has no PROJECT attribute yet but has, on some sheet, a
    ''' sketched symbol whose name starts with the stamp prefix. A document with the attribute gives
    ''' False, and so does any non-drawing document.
    ''' </summary>
    Function DocumentRequiresUpdate(ByVal activeDocument As Inventor.Document) As Boolean
        Dim hasPageStamps As Boolean = False
        Dim lContainsProject As Boolean = AttributeHelper.Exists("PROJECT", activeDocument)

        If activeDocument.DocumentType = DocumentTypeEnum.kDrawingDocumentObject Then
            Dim lDrawingDocument As Inventor.DrawingDocument = CType(activeDocument, Inventor.DrawingDocument)
            For Each lSheet As Inventor.Sheet In lDrawingDocument.Sheets
                For Each lSymbol As SketchedSymbol In lSheet.SketchedSymbols
                    If lSymbol.Name.StartsWith("VDA_Stamp_") Then
                        hasPageStamps = True
                        Exit For
                    End If
                Next
                ' Exit For ends only the inner symbol loop, so the sheet loop must be left
                ' separately once a stamp is found.
                If hasPageStamps Then
                    Exit For
                End If
            Next
        End If

        If lContainsProject = False Then
            Return hasPageStamps
        End If

        Return False

    End Function

    ''' <summary>
    ''' True only when number change blocking is enabled in settings, a document is given, it has a
    ''' property source under the configured key, and that property's value equals the configured
    ''' value.
    ''' </summary>
    Public Function ChangeNumberDisabled(ByVal activeDocument As Inventor.Document) As Boolean

        If mSettingsHandler.DisableNumberChange = False Then
            Return False
        End If

        If activeDocument Is Nothing Then
            Return False
        End If

        ' Takes the first property source whose key equals the configured property name; no such
        ' source means numbers stay changeable.
        Dim lSource As PropertySourceInfo = FilePropertyHandler.GetPropertySourceList2(activeDocument).FirstOrDefault(Function(p) p.Key = mSettingsHandler.DisableNumberChangeProperty)
        If lSource Is Nothing Then
            Return False
        End If

        Dim lValue As String = FilePropertyHandler.GetPropertyValue(lSource, activeDocument)
        ' The shared String.Equals compares ordinally, so the value must match exactly, including
        ' case.
        Return String.Equals(lValue, mSettingsHandler.DisableNumberChangeValue)

    End Function

    ''' <summary>
    ''' Builds a TestplanDataStore from the XML in the active document's PROJECT attribute.
    ''' </summary>
    Private Function LoadTestplanStore() As TestplanDataStore
        Dim testplanDS As New TestplanDataStore

        Dim lDocument As Inventor.Document = mInventorApplication.ActiveDocument
        Dim AttributeValue As String = AttributeHelper.GetStringValue("PROJECT", lDocument)

        ' In Visual Basic, Nothing compares equal to "", so a missing or empty attribute skips
        ' ReadXml and an empty store is returned rather than Nothing.
        If AttributeValue <> "" Then
            ' The attribute is a string, so it is encoded as UTF-8 to give ReadXml a stream;
            ' SaveTestplanStore decodes with the same encoding.
            Dim lByteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(AttributeValue)

            Using stream = New MemoryStream(lByteArray)
                testplanDS.ReadXml(stream)
            End Using
        End If

        Return testplanDS
    End Function

    ''' <summary>
    ''' Replaces the whole PROJECT attribute of the active document with the store's XML, so every
    ''' row must be in the store passed in.
    ''' </summary>
    Private Sub SaveTestplanStore(ByVal TestplanStore As TestplanDataStore)

        Dim lDocument As Inventor.Document = mInventorApplication.ActiveDocument

        Using stream = New MemoryStream()
            TestplanStore.WriteXml(stream)
            ' WriteXml leaves the position at the end of the stream. Without rewinding, ReadToEnd
            ' would return an empty string and the attribute would be cleared.
            stream.Seek(0, SeekOrigin.Begin)
            Dim AttributeValue As String = New StreamReader(stream, System.Text.Encoding.UTF8).ReadToEnd
            AttributeHelper.SetStringValue("PROJECT", AttributeValue, lDocument)
        End Using

    End Sub

    ''' <summary>
    ''' Removes the row for one testplan type and rewrites the store. If no row has that key,
    ''' nothing is written, and rows of other types are kept.
    ''' </summary>
    Public Sub DeleteProject(ByVal TestplanType As String)

        Dim lDoc As Inventor.Document = mInventorApplication.ActiveDocument

        Dim TestplanDS As New TestplanDataStore

        TestplanDS = LoadTestplanStore()
        If TestplanDS Is Nothing = False Then
            Dim lrow As TestplanDataStore.TestplanRow = TestplanDS.Testplan.FirstOrDefault(Function(r) Not r.IsTestplanTypeKeyNull AndAlso r.TestplanTypeKey = TestplanType)
            If lrow Is Nothing = False Then
                ' A deleted DataRow is not written by WriteXml, so the row disappears from the
                ' saved XML.
                lrow.Delete()
                SaveTestplanStore(TestplanDS)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the key of the testplan type currently active in TestplanTypeHandler.
    ''' </summary>
    Private Function LoadProject() As Common.Project.Project
        Return LoadProject(TestplanTypeHandler.Instance.ActiveType.Key)
    End Function


    ''' <summary>
    ''' Returns the stored project for a testplan type, or a new project seeded from settings when
    ''' no data is stored for it.
    ''' </summary>
    Private Function LoadProject(ByVal TestplanType As String) As Common.Project.Project

        Dim lDoc As Inventor.Document = mInventorApplication.ActiveDocument

        Dim currentProject As Common.Project.Project
        Dim TestplanDS As New TestplanDataStore

        TestplanDS = LoadTestplanStore()
        If TestplanDS Is Nothing = False Then
            Dim lrow As TestplanDataStore.TestplanRow = TestplanDS.Testplan.FirstOrDefault(Function(r) Not r.IsTestplanTypeKeyNull AndAlso r.TestplanTypeKey = TestplanType)
            ' A row whose ProjectData is null counts as a missing project.
            If lrow Is Nothing = False AndAlso lrow.IsProjectDataNull = False Then
                Dim lProjectData As Byte() = lrow.ProjectData

                Using inMem = New MemoryStream(lProjectData)
                    currentProject = mProjectFactory.LoadProject(inMem)
                End Using
            End If
        End If

        ' Still Nothing when no blob was found or the factory returned none. The fresh project is
        ' only returned here, not saved.
        If currentProject Is Nothing Then
            currentProject = New Common.Project.Project

            ' Adds one parameter for each configured definition, in the order of the settings
            ' list.
            For Each parameterDefinition In mProjectParameterSettingsHandler.ParameterDefinitionList
                Dim projectParameter As New ProjectParameter(parameterDefinition)
                currentProject.ProjectParameters.Add(projectParameter)
            Next

            ' Picks the parameters whose definition SourceType is the object returned by
            ' SourceType.GetByKey(-1) and whose SourceKey is not empty. Because Is compares
            ' references, a definition matches only if it holds that very instance.
            Dim exporterParameterList = currentProject.ProjectParameters.Where(Function(p) p.Definition.SourceType Is SourceType.GetByKey(-1) And p.Definition.SourceKey <> "").ToList
            UpdateProjectParameter(exporterParameterList)
        End If

        Return currentProject
    End Function

    ''' <summary>
    ''' Saves a step that is already in the project after resolving number clashes. The result is
    ''' True when other steps had to be renumbered, so the caller knows numbering changed.
    ''' </summary>
    Function SaveTestStep(ByVal testStep As TestStepBase, ByVal currentProject As Common.Project.Project) As Boolean
        Dim lReRunRequired As Boolean = False

        Dim lSettings = SettingsHandler.GetHandler
        Dim lList As List(Of TestStepBase)

        ' With SymbolsForActiveSheetOnly set, numbering runs per page, so only steps on the step's
        ' own page can clash.
        If lSettings.SymbolsForActiveSheetOnly Then
            ' The edited step is already in TestSteps, so it is excluded by reference to keep it
            ' from clashing with itself.
            lList = currentProject.TestSteps.Where(Function(t) t.Number >= testStep.Number And t.Page = testStep.Page And Not t Is testStep).OrderBy(Function(t) t.Number).ToList
        Else
            lList = currentProject.TestSteps.Where(Function(t) t.Number >= testStep.Number And Not t Is testStep).OrderBy(Function(t) t.Number).ToList
        End If

        ' Shifts the run of consecutive numbers starting at the step's number. Example: others
        ' numbered 3, 4, 5 and 7, with the step set to 3. Then 3 becomes 4, 4 becomes 5, 5 becomes
        ' 6, and 7 ends the loop because it is not 6. The steps are changed in place in the
        ' project's list.
        Dim Number As Integer = testStep.Number
        For Each t In lList
            If t.Number = Number Then
                lReRunRequired = True
                Number = Number + 1
                t.Number = Number
            Else
                Exit For
            End If
        Next

        ' Persists under the active testplan type, not under a type taken from the step.
        SaveProject(currentProject)
        Return lReRunRequired
    End Function

    ''' <summary>
    ''' Serializes the project like SaveProject, but passes the PDF file name to the factory. The
    ''' bytes are returned without touching the document.
    ''' </summary>
    Public Function GetProjectData(ByVal currentProject As Common.Project.Project, ByVal pdfFileName As String) As Byte()
        Using inMem = New MemoryStream()

            mProjectFactory.SaveProject(currentProject, inMem, pdfFileName)
            inMem.Seek(0, SeekOrigin.Begin)

            Return inMem.ToArray
        End Using
    End Function

    Public Sub SaveProject(ByVal currentProject As Common.Project.Project)
        SaveProject(currentProject, TestplanTypeHandler.Instance.ActiveType.Key)
    End Sub

    ''' <summary>
    ''' Serializes the project and stores it in the row for the given testplan type, creating that
    ''' row on first save.
    ''' </summary>
    Public Sub SaveProject(ByVal CurrentProject As Common.Project.Project, ByVal TestplanType As String)
        Dim lDoc As Inventor.Document = mInventorApplication.ActiveDocument

        Using inMem = New MemoryStream()

            mProjectFactory.SaveProject(CurrentProject, inMem)
            inMem.Seek(0, SeekOrigin.Begin)

            ' Reloads the store so that rows of other testplan types survive when the attribute is
            ' rewritten.
            Dim TestplanDS As TestplanDataStore = LoadTestplanStore()
            If TestplanDS Is Nothing Then
                TestplanDS = New TestplanDataStore
            End If

            Dim lRow As TestplanDataStore.TestplanRow = TestplanDS.Testplan.FirstOrDefault(Function(r) Not r.IsTestplanTypeKeyNull AndAlso r.TestplanTypeKey = TestplanType)
            If lRow Is Nothing Then
                lRow = TestplanDS.Testplan.NewTestplanRow
                lRow.TestplanTypeKey = TestplanType
                TestplanDS.Testplan.AddTestplanRow(lRow)
            End If

            ' ToArray copies the whole stream whatever its position, so the blob always holds the
            ' complete serialized project.
            lRow.ProjectData = inMem.ToArray

            SaveTestplanStore(TestplanDS)

        End Using

    End Sub


    Public Function GetProject() As Common.Project.Project
        Return LoadProject()
    End Function

    Public Function GetProject(ByVal TestplanTypeKey As String) As Common.Project.Project
        Return LoadProject(TestplanTypeKey)
    End Function

    ''' <summary>
    ''' Fills each given parameter from the export property whose key matches the definition's
    ''' SourceKey. The value is read from the active document and deserialized against the
    ''' definition. Parameters without a matching export property keep their current value.
    ''' </summary>
    Public Sub UpdateProjectParameter(ByVal ParamaterList As List(Of ProjectParameter))

        Dim lExportPropertySourceList = SettingsHandler.GetHandler.ExportProperties
        Dim lExportPropertySource As ExportPropertyInfo

        For Each lProjectParameter In ParamaterList
            ' Keys are compared case-insensitively, and the first matching export property wins.
            lExportPropertySource = lExportPropertySourceList.FirstOrDefault(Function(p) String.Equals(p.Key, lProjectParameter.Definition.SourceKey, StringComparison.OrdinalIgnoreCase))
            If lExportPropertySource Is Nothing = False Then
                lProjectParameter.Value = ProjectParameter.DeserializeFromString(FilePropertyHandler.GetPropertyValue(lExportPropertySource, mInventorApplication.ActiveDocument), lProjectParameter.Definition)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Removes every step with this number whatever its page, then saves under the same type. The
    ''' remaining steps keep their numbers, so a gap remains.
    ''' </summary>
    Public Sub DeleteTestStep(ByVal Number As Integer, ByVal TestplanType As String)
        Dim currentProject As Common.Project.Project = LoadProject(TestplanType)
        currentProject.TestSteps.RemoveAll(Function(s) s.Number = Number)
        SaveProject(currentProject, TestplanType)
    End Sub


    ''' <summary>
    ''' Adds a new step to the active type's project, shifting any clashing steps up first. The
    ''' result is True when any step was renumbered.
    ''' </summary>
    Public Function AddTestStep(ByVal testStep As TestStepBase) As Boolean
        Dim lReRunRequired As Boolean = False

        Dim currentProject As Common.Project.Project = LoadProject()

        Dim lSettings = SettingsHandler.GetHandler
        Dim lList As List(Of TestStepBase)

        ' The new step is not in TestSteps yet, so unlike SaveTestStep nothing needs excluding.
        If lSettings.SymbolsForActiveSheetOnly Then
            lList = currentProject.TestSteps.Where(Function(t) t.Number >= testStep.Number And t.Page = testStep.Page).OrderBy(Function(t) t.Number).ToList
        Else
            lList = currentProject.TestSteps.Where(Function(t) t.Number >= testStep.Number).OrderBy(Function(t) t.Number).ToList
        End If

        Dim Number As Integer = testStep.Number
        For Each t In lList
            If t.Number = Number Then
                lReRunRequired = True
                Number = Number + 1
                t.Number = Number
            Else
                Exit For
            End If
        Next

        ' Added after the shift, so the new step takes the requested number with no duplicate
        ' left.
        currentProject.TestSteps.Add(testStep)
        SaveProject(currentProject)
        Return lReRunRequired
    End Function


    ''' <summary>
    ''' Builds a step from a drawing element without adding it to any project. The element type
    ''' picks the creator, and the shared fields are set afterwards.
    ''' </summary>
    Public Function CreateTestStep(ByVal DrawingElement As DrawingElement, ByVal Number As Integer, ByVal MultiValue As Integer, Angle As Integer, Position As Point2d, ByVal DimensionName As String, ByVal Page As Integer, ByVal TestStepType As EnumTestStepType) As TestStepBase

        Dim testStep As TestStepBase = Nothing

        Select Case DrawingElement.ElementType

            Case EnumObjectType.Dimension
                testStep = CreateDimensionTestStep(DrawingElement)

            Case EnumObjectType.SurfaceTextureSymbol
                testStep = CreateSurfaceTestStep(DrawingElement)

            Case EnumObjectType.FeatureControlFrameRow
                testStep = CreateGeometricToleranceTestStep(DrawingElement)

            Case EnumObjectType.ChamferNote
                testStep = CreateChamferTestStep(DrawingElement)

            Case EnumObjectType.HoleThreadNote
                ' Undefined lets the HolePatternMode setting decide: Expert gives a pattern-parsed
                ' TestStepHole, any other mode the simple variant. Hole forces the pattern
                ' variant, and every other type the simple one.
                If TestStepType = EnumTestStepType.Undefined Then
                    If mSettingsHandler.HolePatternMode = EnumPatternMode.Expert Then
                        testStep = CreateHoleThreadTestStep(DrawingElement)
                    Else
                        testStep = CreateHoleThreadTestStepSimple(DrawingElement)
                    End If
                ElseIf TestStepType = EnumTestStepType.Hole Then
                    testStep = CreateHoleThreadTestStep(DrawingElement)
                Else
                    testStep = CreateHoleThreadTestStepSimple(DrawingElement)
                End If

            Case EnumObjectType.LeaderNote, EnumObjectType.DrawingNote, EnumObjectType.TableCell
                testStep = CreateDimensionTestStepFromText(DrawingElement)

            Case EnumObjectType.Free 'test step
                ' For free elements the requested type alone picks the creator. A type not listed,
                ' such as Undefined, leaves testStep as Nothing, and Nothing is returned.
                Select Case TestStepType
                    Case EnumTestStepType.Text
                        testStep = CreateTextTestStep(DrawingElement)
                    Case EnumTestStepType.Value
                        testStep = CreateValueTestStep(DrawingElement)
                    Case EnumTestStepType.Chamfer
                        testStep = CreateChamferTestStep(DrawingElement)
                    Case EnumTestStepType.Dimension
                        testStep = CreateDimensionTestStep(DrawingElement)
                    Case EnumTestStepType.GeometricTolerance
                        testStep = CreateGeometricToleranceTestStep(DrawingElement)
                    Case EnumTestStepType.Hole
                        testStep = CreateHoleThreadTestStep(DrawingElement)
                    Case EnumTestStepType.Surface
                        testStep = CreateSurfaceTestStep(DrawingElement)
                    Case EnumTestStepType.HoleSimple
                        testStep = CreateHoleThreadTestStepSimple(DrawingElement)
                End Select

            Case Else
                ' Other element types go through the text creator, which still tries a dimension
                ' parse first.
                testStep = CreateTextTestStep(DrawingElement)
        End Select

        If testStep Is Nothing = False Then
            ' A creator that found a count above 1 keeps it; otherwise the caller's MultiValue is
            ' used. For example, the simple hole path reads 4 from "4x Ø6.6".
            If testStep.MultiValue <= 1 Then
                testStep.MultiValue = MultiValue
            End If
            testStep.Name = DimensionName

            testStep.Number = Number
            testStep.Page = Page
            testStep.StampAngle = Angle

            ' The stamp position is taken from the element's leader point.
            testStep.StampPosition = DrawingElement.LeaderPoint.ToPointD
        End If


        Return testStep

    End Function

    ''' <summary>
    ''' Copies a step and inserts the copy into the active type's project through AddTestStep. If
    ''' the copy keeps the original's number, the original and the steps after it are shifted up by
    ''' one and the copy takes that number.
    ''' </summary>
    Public Function CopyTestStep(ByVal testStep As TestStepBase) As TestStepBase
        Dim lReturnValue As TestStepBase

        lReturnValue = testStep.Copy
        AddTestStep(lReturnValue)

        Return lReturnValue
    End Function

#End Region

#Region "TestStep creation"

    ''' <summary>
    ''' Double.TryParse uses the current culture; text it cannot read leaves the nominal value at 0.
    ''' </summary>
    Private Function CreateValueTestStep(ByVal drawingElement As DrawingElement) As TestStepValue
        Dim result As New TestStepValue
        ' A free element carries the value typed for it (wizard).
        Double.TryParse(drawingElement.Value, result.NominalValue)
        Return result
    End Function

    ''' <summary>
    ''' Yields a dimension step whenever the text reads as a number with an optional tolerance; a
    ''' TestStepText comes back only when that parse throws.
    ''' </summary>
    Private Function CreateTextTestStep(ByVal drawingElement As DrawingElement) As TestStepBase

        Return CreateDimensionTestStepFromText(drawingElement)

    End Function

    Private Sub UpdateTextTestStep(ByVal testStep As TestStepText)

    End Sub

    ''' <summary>
    ''' Free elements get an empty TestStepHole without reading any Inventor object. Other elements
    ''' are filled from their hole note through the pattern definitions.
    ''' </summary>
    Private Function CreateHoleThreadTestStep(ByVal drawingElement As DrawingElement) As TestStepBase

        Dim testStep As New TestStepHole

        If drawingElement.ElementType = EnumObjectType.Free Then
            Return testStep
        End If

        UpdateHoleThreadTestStepPattern(drawingElement, testStep)
        Return testStep
    End Function

    ''' <summary>
    ''' Free elements get an empty TestStepHoleSimple; others take text and quantity from the hole
    ''' note.
    ''' </summary>
    Private Function CreateHoleThreadTestStepSimple(ByVal drawingElement As DrawingElement) As TestStepBase

        Dim testStep As New TestStepHoleSimple

        If drawingElement.ElementType = EnumObjectType.Free Then
            Return testStep
        End If

        UpdateHoleThreadTestStep(drawingElement, testStep)
        Return testStep
    End Function


    ''' <summary>
    ''' Text and Value both get the cleaned note text, and MultiValue gets the quantity split off
    ''' its front.
    ''' </summary>
    Private Sub UpdateHoleThreadTestStep(ByVal drawingElement As DrawingElement, ByVal testStep As TestStepHoleSimple)
        Dim lHoleThreadNote As Inventor.HoleThreadNote = CType(drawingElement.InventorObject, Inventor.HoleThreadNote)

        Dim text As String = ""
        Dim quantity As Integer = 1
        AnalyzeHoleText(lHoleThreadNote, text, quantity)

        testStep.Text = text
        testStep.Value = text
        testStep.MultiValue = quantity
    End Sub

    ''' <summary>
    ''' Cleans a hole note's text and splits off a leading quantity. Example: "4x n6.6 THRU" with no
    ''' quantity note becomes "4x Ø6.6 THRU". The part before the first "x" is "4", so quantity
    ''' becomes 4 and text becomes "Ø6.6 THRU".
    ''' </summary>
    Private Sub AnalyzeHoleText(ByVal holeThreadNote As HoleThreadNote, ByRef text As String, ByRef quantity As Integer)
        Dim lText As String = modHelperFunctions.GetTextWithoutTags(holeThreadNote.Text.Text)
        Dim lMultiSeperator As String
        quantity = 1

        ' The separator is the tag-free quantity note when there is one; otherwise it defaults to
        ' "x".
        If String.IsNullOrEmpty(holeThreadNote.FormattedQuantityNote) = False Then
            lMultiSeperator = Trim(modHelperFunctions.GetTextWithoutTags(holeThreadNote.FormattedQuantityNote))
        End If
        If String.IsNullOrEmpty(lMultiSeperator) Then
            lMultiSeperator = "x"
        End If

        ' Every "n" directly followed by a digit becomes "Ø" plus that digit, wherever it occurs
        ' in the text.
        For i As Integer = 0 To 9
            lText = lText.Replace("n" + i.ToString(), "Ø" + i.ToString())
        Next

        lText = lText.Replace("`", "±")

        ' The separator is matched case-insensitively by comparing upper-cased copies. Only a
        ' numeric part before it that exceeds 1 is taken as a quantity, so "1x Ø6" stays unchanged
        ' with quantity 1.
        If lText.ToUpperInvariant().Contains(lMultiSeperator.ToUpperInvariant()) Then
            Dim lMulti As String = Trim(lText.ToUpperInvariant().Split(lMultiSeperator.ToUpperInvariant()).FirstOrDefault())
            If IsNumeric(lMulti) Then
                Dim lQuantity As Integer = modHelperFunctions.ConvertToDouble(lMulti)
                If lQuantity > 1 Then
                    quantity = lQuantity

                    ' Cuts the text one character after the start of the first separator match and
                    ' trims it. That spans the whole separator when it is the one-character
                    ' default.
                    Dim lSplitIndex As Integer = lText.ToUpperInvariant().IndexOf(lMultiSeperator.ToUpperInvariant()) + 1
                    lText = Trim(lText.Substring(lSplitIndex, lText.Length - lSplitIndex))
                End If
            End If
        End If

        text = lText

    End Sub


    ''' <summary>
    ''' Fills a hole step from the matching pattern definitions, then sets its text and looks up the
    ''' thread from the parsed class and size.
    ''' </summary>
    Private Sub UpdateHoleThreadTestStepPattern(ByVal drawingElement As DrawingElement, ByVal testStep As TestStepHole)
        Dim lHoleThreadNote As Inventor.HoleThreadNote = CType(drawingElement.InventorObject, Inventor.HoleThreadNote)

        UpdatePatternTestStep(testStep,
                              lHoleThreadNote.Text.Text, lHoleThreadNote.FormattedHoleThreadNote,
                              EnumObjectType.HoleThreadNote, lHoleThreadNote.Style,
                              lHoleThreadNote.Application)

        Dim text As String = ""
        Dim quantity As Integer = 1
        AnalyzeHoleText(lHoleThreadNote, text, quantity)

        ' Only the cleaned text is used here, with commas turned into dots; the quantity from
        ' AnalyzeHoleText is not applied on this path.
        testStep.Text = text.Replace(",", ".")

        ' Looks up the thread by class and size first and then by class and name, both
        ' case-insensitively. If neither lookup matches, Thread is set to Nothing.
        If String.IsNullOrEmpty(testStep.ThreadClass) = False AndAlso String.IsNullOrEmpty(testStep.ThreadSize) = False Then
            Dim lThread As Talratra.Standards.Thread = Talratra.Standards.Calculator.GetThreads.FirstOrDefault(Function(t) String.Equals(t.ClassId, Trim(testStep.ThreadClass), StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(t.Size, testStep.ThreadSize, StringComparison.OrdinalIgnoreCase))
            If lThread Is Nothing Then
                lThread = Talratra.Standards.Calculator.GetThreads.FirstOrDefault(Function(t) String.Equals(t.ClassId, Trim(testStep.ThreadClass), StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(t.Name, testStep.ThreadSize, StringComparison.OrdinalIgnoreCase))
            End If
            testStep.Thread = lThread
        End If
    End Sub

    ''' <summary>
    ''' Free elements return an empty chamfer step. Otherwise ChamferPatternMode chooses between
    ''' pattern definitions (Expert) and the fixed text parser.
    ''' </summary>
    Private Function CreateChamferTestStep(ByVal drawingElement As DrawingElement) As TestStepBase

        Dim testStep As New TestStepChamfer

        If drawingElement.ElementType = EnumObjectType.Free Then
            Return testStep
        End If

        If mSettingsHandler.ChamferPatternMode = EnumPatternMode.Expert Then
            UpdateChamferTestStepPattern(drawingElement, testStep)
        Else
            UpdateChamferTestStep(drawingElement, testStep)
        End If

        Return testStep
    End Function
    Private Sub UpdateChamferTestStepPattern(ByVal drawingElement As DrawingElement, ByVal testStep As TestStepChamfer)
        Dim lChamferNote As Inventor.ChamferNote = CType(drawingElement.InventorObject, Inventor.ChamferNote)

        UpdatePatternTestStep(testStep, lChamferNote.Text, lChamferNote.FormattedChamferNote, EnumObjectType.ChamferNote, lChamferNote.DimensionStyle, lChamferNote.Application)
    End Sub

    ''' <summary>
    ''' Fills step properties by reflection from the one pattern definition that matches the text.
    ''' With no match, or if the user cancels the selector, the step is left untouched.
    ''' </summary>
    Private Sub UpdatePatternTestStep(ByVal TestStep As Common.TestStep.TestStepBase, ByVal Text As String, ByVal FormattedText As String, ByVal ObjectType As EnumObjectType, ByVal DimensionStyle As Inventor.DimensionStyle, ByVal Application As Inventor.Application)
        Dim lPatternList = PatternSettingsHandler.GetHandler.PatternDefinitionList.Where(Function(d) d.ObjectType = ObjectType).ToList
        Dim lMatchingList As New List(Of PatternDefinitionInfo)

        Dim lPattern As PatternDefinitionInfo

        For Each lPattern In lPatternList
            If lPattern.IsMatching(Text) Then
                lMatchingList.Add(lPattern)
            End If
        Next

        ' A single match is used directly; several matches open a modal dialog where the user
        ' picks one.
        lPattern = lMatchingList.FirstOrDefault
        If lMatchingList.Count = 0 Then
            Exit Sub
        ElseIf lMatchingList.Count > 1 Then
            Using lFrm As New frmPatternSelector

                lFrm.Init(lMatchingList, Text)
                If lFrm.ShowDialog() = DialogResult.Cancel Then
                    Exit Sub
                End If
                lPattern = lFrm.SelectedPattern
            End Using
        End If

        If lPattern Is Nothing Then
            Exit Sub
        End If

        ' Each parsed value names a target property. The value is converted according to that
        ' property's type, and values without a target are skipped.
        Dim lValueList As List(Of ParseResultValue) = lPattern.Parse(Text, FormattedText, DimensionStyle, Application)
        For Each lValue In lValueList
            If lValue.TargetValue Is Nothing = False Then
                Dim lTargetProperty As Reflection.PropertyInfo = lValue.TargetValue.ValueProperty
                ' Double targets are parsed in the current culture; text that fails to parse
                ' leaves the property unchanged.
                If lTargetProperty.PropertyType Is GetType(Double) Then
                    Dim lValueDbl As Double
                    If Double.TryParse(lValue.Value, lValueDbl) Then
                        lTargetProperty.SetValue(TestStep, lValueDbl, Nothing)
                    End If
                ElseIf lTargetProperty.PropertyType Is GetType(Common.TestStep.NominalValue) Then
                    Dim lNominalValue As Common.TestStep.NominalValue = lTargetProperty.GetValue(TestStep, Nothing)
                    Dim lValueDbl As Double
                    If Double.TryParse(lValue.Value, lValueDbl) Then
                        lNominalValue.Value = lValueDbl
                    End If

                    lNominalValue.Precision = lValue.Precision

                    If lNominalValue.ValueType = EnumDimensionType.Length OrElse
                        lNominalValue.ValueType = EnumDimensionType.Diameter OrElse
                        lNominalValue.ValueType = EnumDimensionType.Radius Then
                        ' The unit comes from the dimension style's expression for 1. For "1 mm",
                        ' removing everything before the last space leaves " mm" with its leading
                        ' space, and that is passed to Unit.GetByUnit.
                        Dim lUnitText As String = mInventorApplication.UnitsOfMeasure.GetLocaleCorrectedExpression("1", DimensionStyle.LinearUnits)
                        lUnitText = lUnitText.Remove(0, lUnitText.LastIndexOf(" "))
                        If lUnitText <> "" Then
                            lNominalValue.Unit = Unit.GetByUnit(lUnitText)
                        End If
                    End If
                    SetDeviation(lNominalValue.Deviation, lValue)
                ElseIf lTargetProperty.PropertyType Is GetType(Int32) Then
                    Dim lNumericValue As Integer
                    If Integer.TryParse(lValue.Value, lNumericValue) Then
                        lTargetProperty.SetValue(TestStep, lNumericValue, Nothing)
                    End If
                Else
                    ' Enum targets get the parsed integer as is; other types get the raw parsed
                    ' string.
                    If lTargetProperty.PropertyType.IsEnum Then
                        Dim lNumericValue As Integer
                        If Integer.TryParse(lValue.Value, lNumericValue) Then
                            lTargetProperty.SetValue(TestStep, lNumericValue, Nothing)
                        End If
                    Else
                        lTargetProperty.SetValue(TestStep, lValue.Value, Nothing)
                    End If
                End If

                ' When the value has a tolerance, an optional deviation property is filled, and a
                ' new Deviation is created first if the property is still Nothing.
                lTargetProperty = lValue.TargetValue.DeviationProperty
                If lTargetProperty Is Nothing = False AndAlso lValue.Tolerance Is Nothing = False Then
                    Dim lOptionalDeviation As Common.TestStep.Deviation = lTargetProperty.GetValue(TestStep, Nothing)
                    If lOptionalDeviation Is Nothing Then
                        lOptionalDeviation = New Common.TestStep.Deviation
                        lTargetProperty.SetValue(TestStep, lOptionalDeviation, Nothing)
                    End If
                    SetDeviation(lOptionalDeviation, lValue)
                End If

                ' The parsed precision goes through CStr and back to Integer, and is only set if
                ' that succeeds.
                lTargetProperty = lValue.TargetValue.PrecisionProperty
                If lTargetProperty Is Nothing = False Then
                    Dim lValuePrecision As Integer
                    If Integer.TryParse(CStr(lValue.Precision), lValuePrecision) Then
                        lTargetProperty.SetValue(TestStep, lValuePrecision, Nothing)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The precision is always copied. A non-empty ISO code turns the deviation into an ISO fit;
    ''' otherwise the lower and upper values are copied. Without a tolerance only the precision
    ''' changes.
    ''' </summary>
    Private Sub SetDeviation(ByVal CurrentDeviation As Common.TestStep.Deviation, ByVal Value As ParseResultValue)
        CurrentDeviation.Precision = Value.Precision

        If Value.Tolerance Is Nothing = False Then
            If Value.Tolerance.ISO <> "" Then
                CurrentDeviation.DeviationType = EnumDeviationType.ISO
                CurrentDeviation.ISODeviation = Value.Tolerance.ISO
            Else
                CurrentDeviation.DeviationType = EnumDeviationType.Value
                CurrentDeviation.LowerDeviation = Value.Tolerance.LowerTolerance
                CurrentDeviation.UpperDeviation = Value.Tolerance.UpperTolerance
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads distance and angle from chamfer note text such as "2 x 45°". Precision and tolerance
    ''' come from the Distance1 tag of the formatted note, and the unit from the note's dimension
    ''' style.
    ''' </summary>
    Private Sub UpdateChamferTestStep(ByVal drawingElement As DrawingElement, ByVal testStep As TestStepChamfer)
        Dim lChamferNote As Inventor.ChamferNote = CType(drawingElement.InventorObject, Inventor.ChamferNote)

        Dim distanceText As String
        Dim angleText As String
        Dim distanceValue As Double = 0
        Dim angleValue As Double = 0

        ' Removes the "\Z0;" marker and maps the backtick character to "±", as in the hole note
        ' cleanup.
        Dim valueText As String = lChamferNote.Text.Replace("\Z0;", "")
        valueText = valueText.Replace("`", "±")

        Dim debugHelper As New StringBuilder

        debugHelper.Append("Original Text: ").AppendLine(lChamferNote.Text)
        debugHelper.Append("Parsed Text: ").AppendLine(valueText)
        debugHelper.Append("Decimal Seperator: ").AppendLine(System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        debugHelper.Append("Group Seperator: ").AppendLine(System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberGroupSeparator)

        ' Drops the "Sm. " prefix so that the distance starts the text.
        valueText = valueText.Replace("Sm. ", "")

        ' The distance is everything before "±", or else before "X", or else before "x". The text
        ' must contain one of these, because Substring with length -1 throws.
        If valueText.Contains("±") Then
            distanceText = valueText.Substring(0, valueText.IndexOf("±"))
        ElseIf valueText.Contains("X") Then
            distanceText = valueText.Substring(0, valueText.IndexOf("X"))
        Else
            distanceText = valueText.Substring(0, valueText.IndexOf("x"))
        End If

        ' A leading dot gets a zero, so ".5" becomes "0.5".
        If distanceText.StartsWith(".") Then
            distanceText = "0" & distanceText
        End If

        debugHelper.Append("Nominal ValueText: ").AppendLine(distanceText)

        ' A dot selects en-US, a comma de-DE, and neither the current culture. With "2 "
        ' (neither), NumberStyles.Number allows the trailing space and the result is 2.
        Dim lConverted As Boolean = False
        If distanceText.Contains(".") Then
            lConverted = Double.TryParse(distanceText, Globalization.NumberStyles.Number, Globalization.CultureInfo.GetCultureInfo("en-US"), distanceValue)
        ElseIf distanceText.Contains(",") Then
            lConverted = Double.TryParse(distanceText, Globalization.NumberStyles.Number, Globalization.CultureInfo.GetCultureInfo("de-DE"), distanceValue)
        Else
            lConverted = Double.TryParse(distanceText, distanceValue)
        End If

        ' If the first parse fails, the current culture gets a second try; if that fails too, the
        ' distance stays 0.
        If lConverted = False Then
            Double.TryParse(distanceText, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, distanceValue)
        End If


        ' The angle is the text after the first "X", or else after "x". With neither, IndexOf
        ' gives -1 and the whole text is taken, which then fails IsNumeric, so the angle stays 0.
        If valueText.Contains("X") Then
            angleText = valueText.Substring(valueText.IndexOf("X") + 1, valueText.Length - valueText.IndexOf("X") - 1)
        Else
            angleText = valueText.Substring(valueText.IndexOf("x") + 1, valueText.Length - valueText.IndexOf("x") - 1)
        End If

        angleText = Trim(angleText)

        If angleText.StartsWith(".") Then
            angleText = "0" & angleText
        End If

        ' A trailing degree sign is removed, so "45°" becomes "45".
        If angleText.EndsWith("°") Then
            angleText = angleText.Substring(0, angleText.Length - 1)
        End If

        lConverted = False
        ' Only numeric angle text is parsed, using the same culture rule as the distance; anything
        ' else leaves the angle at 0.
        If IsNumeric(angleText) Then
            If angleText.Contains(".") Then
                lConverted = Double.TryParse(angleText, Globalization.NumberStyles.Number, Globalization.CultureInfo.GetCultureInfo("en-US"), angleValue)
            ElseIf angleText.Contains(",") Then
                lConverted = Double.TryParse(angleText, Globalization.NumberStyles.Number, Globalization.CultureInfo.GetCultureInfo("de-DE"), angleValue)
            Else
                lConverted = Double.TryParse(angleText, angleValue)
            End If

            If lConverted = False Then
                Double.TryParse(angleText, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, angleValue)
            End If
        End If

        testStep.Angle.Value = angleValue
        testStep.Distance.Value = distanceValue

        ' valueText now holds the Distance1 tag, and both the precision and the tolerance below
        ' are read from it.
        valueText = modHelperFunctions.GetTagFromFormattedNote(lChamferNote.FormattedChamferNote, "Distance1")

        ' With a tag, only the distance precision comes from its Precision attribute. Without one,
        ' all four precisions come from the decimal places of the parsed values. Any failure is
        ' rethrown as a TestStepException with the ChamferValueParser code.
        Try
            If String.IsNullOrEmpty(valueText) = False Then
                testStep.Distance.Precision = modHelperFunctions.ConvertToDouble(modHelperFunctions.GetValueFromFormattedNote(valueText, "Precision"))
            Else
                testStep.Distance.Precision = modHelperFunctions.GetDecimalPlaces(distanceValue.ToString)
                testStep.Distance.Deviation.Precision = testStep.Distance.Precision
                testStep.Angle.Precision = modHelperFunctions.GetDecimalPlaces(angleValue.ToString)
                testStep.Angle.Deviation.Precision = testStep.Angle.Precision
            End If
        Catch e As Exception
            Throw New TestStepException(EnumExportErrorCode.ChamferValueParser, e)
        End Try

        ' Symmetric tolerances mirror the upper value. Deviation and stacked limits take both
        ' values, each multiplied by 10 as read from the tag. Any other or missing type means no
        ' deviation.
        Select Case modHelperFunctions.GetValueFromFormattedNote(valueText, "ToleranceType")
            Case "kSymmetricTolerance"
                testStep.Distance.Deviation.DeviationType = EnumDeviationType.Value
                testStep.Distance.Deviation.UpperDeviation = modHelperFunctions.ConvertToDouble(modHelperFunctions.GetValueFromFormattedNote(valueText, "UpperTolerance")) * 10
                testStep.Distance.Deviation.LowerDeviation = -testStep.Distance.Deviation.UpperDeviation
                testStep.Distance.Deviation.Precision = modHelperFunctions.ConvertToDouble(modHelperFunctions.GetValueFromFormattedNote(valueText, "TolerancePrecision"))
            Case "kDeviationTolerance", "kLimitsStackedTolerance"
                testStep.Distance.Deviation.DeviationType = EnumDeviationType.Value
                testStep.Distance.Deviation.UpperDeviation = modHelperFunctions.ConvertToDouble(modHelperFunctions.GetValueFromFormattedNote(valueText, "UpperTolerance")) * 10
                testStep.Distance.Deviation.LowerDeviation = modHelperFunctions.ConvertToDouble(modHelperFunctions.GetValueFromFormattedNote(valueText, "LowerTolerance")) * 10
                testStep.Distance.Deviation.Precision = modHelperFunctions.ConvertToDouble(modHelperFunctions.GetValueFromFormattedNote(valueText, "TolerancePrecision"))
            Case Else
                testStep.Distance.Deviation.DeviationType = EnumDeviationType.None
        End Select

        ' A value deviation whose limits are both 0 is replaced by a fresh Deviation with
        ' precision 2.
        If testStep.Distance.Deviation.DeviationType = EnumDeviationType.Value Then
            If testStep.Distance.Deviation.LowerDeviation = 0 AndAlso testStep.Distance.Deviation.UpperDeviation = 0 Then
                testStep.Distance.Deviation = New Common.TestStep.Deviation
                testStep.Distance.Deviation.Precision = 2
            End If
        End If

        Dim lApp As Inventor.Application = lChamferNote.Application
        Dim lDoc As Inventor.Document = lApp.ActiveDocument

        Dim lUoM As Inventor.UnitsOfMeasure = lDoc.UnitsOfMeasure

        ' The distance unit is taken from the note's dimension style, using the same last-space
        ' cut as the pattern path.
        Dim unitText As String = lApp.UnitsOfMeasure.GetLocaleCorrectedExpression("1", lChamferNote.DimensionStyle.LinearUnits)
        unitText = unitText.Remove(0, unitText.LastIndexOf(" "))

        testStep.Distance.Unit = Unit.GetByUnit(unitText)
    End Sub

    ''' <summary>
    ''' Free elements return an empty step; others are filled from their feature control frame row.
    ''' </summary>
    Private Function CreateGeometricToleranceTestStep(ByVal drawingElement As DrawingElement) As TestStepBase

        Dim testStep As New TestStepGeometricTolerance

        If drawingElement.ElementType = EnumObjectType.Free Then
            Return testStep
        End If

        UpdateGeometricToleranceTestStep(drawingElement, testStep)
        Return testStep
    End Function


    ''' <summary>
    ''' Maps a feature control frame row to a geometric tolerance step. It sets the symbol
    ''' placeholder, the datums, the tolerances, a display name joined with " I ", the frame's notes
    ''' and the text.
    ''' </summary>
    Public Sub UpdateGeometricToleranceTestStep(ByVal drawingElement As DrawingElement, ByVal testStep As TestStepGeometricTolerance)

        Dim lFeatureControlFrameRow As Inventor.FeatureControlFrameRow = CType(drawingElement.InventorObject, Inventor.FeatureControlFrameRow)
        Dim lFeatureControlFrame As Inventor.FeatureControlFrame = lFeatureControlFrameRow.Parent

        Dim name As New StringBuilder

        ' Four characteristics only show a message box naming the enum value and leave Symbol
        ' unchanged, as does any characteristic not listed. The message box blocks until the user
        ' closes it.
        Select Case lFeatureControlFrameRow.GeometricCharacteristic
            Case GeometricCharacteristicEnum.kProfileOfSurface
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.ProfileOfASurface).Placeholder

            Case GeometricCharacteristicEnum.kAxisIntersection
                MsgBox("kAxisIntersection")

            Case GeometricCharacteristicEnum.kCircularity
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.Roundness).Placeholder

            Case GeometricCharacteristicEnum.kConcentricity
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.Concentricity).Placeholder

            Case GeometricCharacteristicEnum.kCircularRunoutFilled
                MsgBox("kCircularRunoutFilled")

            Case GeometricCharacteristicEnum.kPosition
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.Position).Placeholder

            Case GeometricCharacteristicEnum.kTotalRunout
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.TotalRunout).Placeholder

            Case GeometricCharacteristicEnum.kFlatness
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.Flatness).Placeholder

            Case GeometricCharacteristicEnum.kPerpendicularity
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.Perpendiularity).Placeholder

            Case GeometricCharacteristicEnum.kParallelProfile
                MsgBox("kParallelProfile")

            Case GeometricCharacteristicEnum.kParallelism
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.Parallelism).Placeholder

            Case GeometricCharacteristicEnum.kAngularity
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.Angularity).Placeholder

            Case GeometricCharacteristicEnum.kCylindricity
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.Cylendricity).Placeholder

            Case GeometricCharacteristicEnum.kProfileOfLine
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.ProfileOfALine).Placeholder

            Case GeometricCharacteristicEnum.kStraightness
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.Straightness).Placeholder

            Case GeometricCharacteristicEnum.kSymmetry
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.Symmetry).Placeholder

            Case GeometricCharacteristicEnum.kCircularRunout
                testStep.Symbol = SymbolInfo.GetSymbolByType(EnumSymbolType.Runout).Placeholder

            Case GeometricCharacteristicEnum.kTotalRunoutFilled
                MsgBox("kTotalRunoutFilled")


        End Select

        ' The datums and the second tolerance are stored without formatting tags.
        testStep.Datum1 = modHelperFunctions.GetTextWithoutTags(lFeatureControlFrameRow.DatumOne)
        testStep.Datum2 = modHelperFunctions.GetTextWithoutTags(lFeatureControlFrameRow.DatumTwo)
        testStep.Datum3 = modHelperFunctions.GetTextWithoutTags(lFeatureControlFrameRow.DatumThree)
        testStep.Tolerance2 = modHelperFunctions.GetTextWithoutTags(lFeatureControlFrameRow.LowerTolerance)

        ' Numeric tolerance text is parsed with en-US when it has a dot, with de-DE when it has a
        ' comma, and otherwise with the current culture. Non-numeric text is stored tag-free as it
        ' is.
        Dim lValue As String = modHelperFunctions.GetValueWithoutFormatting(lFeatureControlFrameRow.Tolerance)
        If IsNumeric(lValue) Then
            Dim lToleranceValue As Double
            If lValue.Contains(".") Then
                Double.TryParse(lValue, Globalization.NumberStyles.Number, Globalization.CultureInfo.GetCultureInfo("en-US"), lToleranceValue)
            ElseIf lValue.Contains(",") Then
                Double.TryParse(lValue, Globalization.NumberStyles.Number, Globalization.CultureInfo.GetCultureInfo("de-DE"), lToleranceValue)
            Else
                Double.TryParse(lValue, lToleranceValue)
            End If
            ' Tolerance1 is later used as a string, so the Double takes the current culture's
            ' decimal separator here. The comma-to-dot replace when Text is set turns it back into
            ' a point.
            testStep.Tolerance1 = lToleranceValue
        Else
            testStep.Tolerance1 = modHelperFunctions.GetTextWithoutTags(lFeatureControlFrameRow.Tolerance)
        End If

        If lFeatureControlFrameRow.Tolerance <> "" Then
            name.Append(" I ").Append(modHelperFunctions.GetTextWithoutTags(lFeatureControlFrameRow.Tolerance).Replace("Ø", "n"))
        End If
        If lFeatureControlFrameRow.LowerTolerance <> "" Then
            name.Append(" I ").Append(lFeatureControlFrameRow.LowerTolerance)
        End If
        If lFeatureControlFrameRow.DatumOne <> "" Then
            name.Append(" I ").Append(lFeatureControlFrameRow.DatumOne)
        End If
        If lFeatureControlFrameRow.DatumTwo <> "" Then
            name.Append(" I ").Append(lFeatureControlFrameRow.DatumTwo)
        End If
        If lFeatureControlFrameRow.DatumThree <> "" Then
            name.Append(" I ").Append(lFeatureControlFrameRow.DatumThree)
        End If

        testStep.Name = name.ToString
        testStep.Notes = lFeatureControlFrame.Notes
        testStep.Text = testStep.Tolerance1.Replace(",", ".")
    End Sub

    ''' <summary>
    ''' Free elements return an empty surface step; others are filled from the surface texture
    ''' symbol.
    ''' </summary>
    Private Function CreateSurfaceTestStep(ByVal drawingElement As DrawingElement) As TestStepBase

        Dim testStep As New TestStepSurface

        If drawingElement.ElementType = EnumObjectType.Free Then
            Return testStep
        End If

        UpdateSurfaceTestStep(drawingElement, testStep)
        Return testStep
    End Function

    Public Sub UpdateSurfaceTestStep(ByVal drawingElement As DrawingElement, ByVal testStepSurface As TestStepSurface)
        Dim lSurfaceTextureSymbol As Inventor.SurfaceTextureSymbol = CType(drawingElement.InventorObject, Inventor.SurfaceTextureSymbol)

        ' A texture type not listed leaves SurfaceType unchanged. An unlisted lay direction sets
        ' Direction to Undefined.
        Select Case lSurfaceTextureSymbol.SurfaceTextureType
            Case SurfaceTextureTypeEnum.kBasicSurfaceType
                testStepSurface.SurfaceType = EnumSurfaceType.[Default]

            Case SurfaceTextureTypeEnum.kMaterialRemovalProhibitedSurfaceType
                testStepSurface.SurfaceType = EnumSurfaceType.MaterialRemovalProhibited

            Case SurfaceTextureTypeEnum.kMaterialRemovalRequiredSurfaceType
                testStepSurface.SurfaceType = EnumSurfaceType.MachiningRequired

        End Select

        testStepSurface.RoughnessValue1 = lSurfaceTextureSymbol.SamplingLength
        testStepSurface.RoughnessValue2 = lSurfaceTextureSymbol.AdditionalRoughness
        testStepSurface.ProcessNote = lSurfaceTextureSymbol.ProductionMethod
        testStepSurface.MachineAllowance = lSurfaceTextureSymbol.MachiningAllowance
        Select Case lSurfaceTextureSymbol.LayDirection
            Case LayDirectionTypeEnum.kMultiDirectionalLayDirection
                testStepSurface.Direction = EnumSurfaceDirection.MultipleDirection
            Case LayDirectionTypeEnum.kParallelLayDirection
                testStepSurface.Direction = EnumSurfaceDirection.Parallel
            Case LayDirectionTypeEnum.kPerpendicularLayDirection
                testStepSurface.Direction = EnumSurfaceDirection.Rectangular
            Case LayDirectionTypeEnum.kAngularLayDirection
                testStepSurface.Direction = EnumSurfaceDirection.Crossed
            Case LayDirectionTypeEnum.kCircularLayDirection
                testStepSurface.Direction = EnumSurfaceDirection.Centric
            Case LayDirectionTypeEnum.kRadialLayDirection
                testStepSurface.Direction = EnumSurfaceDirection.Radial
            Case LayDirectionTypeEnum.kParticulateLayDirection
                testStepSurface.Direction = EnumSurfaceDirection.Undirected
            Case Else
                testStepSurface.Direction = EnumSurfaceDirection.Undefined
        End Select

        ' The display text is the first roughness value, which is taken from the symbol's
        ' SamplingLength.
        testStepSurface.Text = testStepSurface.RoughnessValue1
    End Sub

    ''' <summary>
    ''' Tries a dimension parse first. Any exception, including the deliberate one for non-numeric
    ''' text, makes the method return a new text step built from the same element instead.
    ''' </summary>
    Private Function CreateDimensionTestStepFromText(ByVal DrawingElement As DrawingElement) As TestStepBase
        Dim lReturnValue As TestStepBase
        Try
            lReturnValue = New TestStepDimension
            UpdateDimensionTestStepFromText(DrawingElement, lReturnValue)

        Catch ex As Exception
            lReturnValue = New TestStepText
            UpdateTextTestStep(DrawingElement, lReturnValue)
        End Try

        Return lReturnValue

    End Function


    ''' <summary>
    ''' Collects the raw text of a note, table cell, sketched symbol or free element. Other element
    ''' types give an empty text.
    ''' </summary>
    Private Sub UpdateTextTestStep(ByVal drawingElement As DrawingElement, ByVal testStep As TestStepText)
        Dim lText As String = ""

        Select Case drawingElement.ElementType
            Case EnumObjectType.DrawingNote
                lText = CType(drawingElement.InventorObject, DrawingNote).Text
            Case EnumObjectType.LeaderNote
                lText = CType(drawingElement.InventorObject, Inventor.LeaderNote).Text
            Case EnumObjectType.TableCell
                lText = CType(drawingElement.InventorObject, TableCell).InventorCell.Value
            Case EnumObjectType.SketchedSymbol
                ' The symbol's text is the text of every text box in its definition sketch, one
                ' per line. Errors while reading are ignored, so whatever was collected before the
                ' error is kept.
                Dim lBuilder As New System.Text.StringBuilder

                Try
                    Dim lSymbol As SketchedSymbol = CType(drawingElement.InventorObject, SketchedSymbol)

                    For Each textBox As Inventor.TextBox In lSymbol.Definition.Sketch.TextBoxes
                        lBuilder.AppendLine(textBox.Text)
                    Next

                Catch ex As Exception

                End Try

                lText = lBuilder.ToString
            Case EnumObjectType.Free
                lText = drawingElement.Value
        End Select

        testStep.Text = lText
    End Sub

    ''' <summary>
    ''' Parses note, cell or free text as a nominal value with an optional tolerance. It throws when
    ''' nothing numeric is found, and CreateDimensionTestStepFromText relies on that to fall back to
    ''' a text step. A Dimension element yields empty text and therefore always throws.
    ''' </summary>
    Private Sub UpdateDimensionTestStepFromText(ByVal drawingElement As DrawingElement, ByVal testStep As TestStepDimension)
        Dim lText As String = ""

        Select Case drawingElement.ElementType
            Case EnumObjectType.DrawingNote
                lText = CType(drawingElement.InventorObject, DrawingNote).Text
            Case EnumObjectType.LeaderNote
                lText = CType(drawingElement.InventorObject, LeaderNote).Text
            Case EnumObjectType.TableCell
                lText = CType(drawingElement.InventorObject, TableCell).InventorCell.Value
            Case EnumObjectType.Free
                lText = drawingElement.Value
            Case EnumObjectType.Dimension
        End Select

        ' A degree sign anywhere makes this an angle and is removed before parsing; this check
        ' runs before the diameter check.
        If lText.Contains("°") Then
            testStep.DimensionClass = EnumDimensionClass.Angle 'angle
            testStep.NominalValue.ValueType = EnumDimensionType.Angle
            lText = lText.Replace("°", "")
        Else
            testStep.DimensionClass = EnumDimensionClass.Length
            testStep.NominalValue.ValueType = EnumDimensionType.Length
        End If

        Dim values() As String
        Dim found As Boolean = False

        ' Only a leading "Ø" marks a diameter; it is cut off and the rest trimmed.
        If lText.StartsWith("Ø") Then
            lText = Trim(lText.Substring(1, lText.Length - 1))
            testStep.NominalValue.ValueType = EnumDimensionType.Diameter
        End If

        ' Plus only: "10+0.2" gives value 10, lower 0 and upper 0.2.
        If lText.Contains("+") And lText.Contains("-") = False Then
            values = lText.Split("+")
            If values.Length = 2 AndAlso
                IsNumeric(values(0)) AndAlso IsNumeric(values(1)) Then

                testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.Value
                testStep.NominalValue.Deviation.LowerDeviation = 0
                testStep.NominalValue.Deviation.UpperDeviation = modHelperFunctions.ConvertToDouble(values(1))
                testStep.NominalValue.Value = modHelperFunctions.ConvertToDouble(values(0))
                found = True
            End If
        ElseIf lText.Contains("-") And lText.Contains("+") = False Then
            ' Minus only: "10-0.1" gives value 10, lower -0.1 and upper 0. A negative number such
            ' as "-5" splits into "" and "5", fails here and is read later as -5 with no
            ' deviation.
            values = lText.Split("-")
            If values.Length = 2 AndAlso
                IsNumeric(values(0)) AndAlso IsNumeric(values(1)) Then

                testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.Value
                testStep.NominalValue.Deviation.LowerDeviation = -modHelperFunctions.ConvertToDouble(values(1))
                testStep.NominalValue.Deviation.UpperDeviation = 0
                testStep.NominalValue.Value = modHelperFunctions.ConvertToDouble(values(0))
                found = True
            End If
        ElseIf lText.Contains("-") And lText.Contains("+") Then
            ' Both signs: "10+0.2-0.1" and "10-0.1+0.2" both give value 10, lower -0.1 and upper
            ' 0.2. An inner split that does not give two parts leaves a part as Nothing, which
            ' fails IsNumeric.
            values = lText.Split("-")
            If values.Length = 2 Then
                Dim lLower As String
                Dim lUpper As String
                Dim lValue As String
                If values(0).Contains("+") Then
                    lLower = values(1)
                    values = values(0).Split("+")
                    If values.Length = 2 Then
                        lValue = values(0)
                        lUpper = values(1)
                    End If
                Else
                    lValue = values(0)
                    values = values(1).Split("+")
                    If values.Length = 2 Then
                        lLower = values(0)
                        lUpper = values(1)
                    End If
                End If

                If IsNumeric(lLower) AndAlso IsNumeric(lUpper) AndAlso IsNumeric(lValue) Then

                    testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.Value
                    testStep.NominalValue.Deviation.LowerDeviation = -modHelperFunctions.ConvertToDouble(lLower)
                    testStep.NominalValue.Deviation.UpperDeviation = modHelperFunctions.ConvertToDouble(lUpper)
                    testStep.NominalValue.Value = modHelperFunctions.ConvertToDouble(lValue)
                    found = True
                End If
            End If
        ElseIf lText.Contains("±") Then
            ' "10±0.05" gives value 10 and limits of -0.05 and +0.05.
            values = lText.Split("±")
            If values.Length = 2 AndAlso
                IsNumeric(values(0)) AndAlso IsNumeric(values(1)) Then

                testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.Value
                testStep.NominalValue.Deviation.LowerDeviation = -modHelperFunctions.ConvertToDouble(values(1))
                testStep.NominalValue.Deviation.UpperDeviation = modHelperFunctions.ConvertToDouble(values(1))
                testStep.NominalValue.Value = modHelperFunctions.ConvertToDouble(values(0))
                found = True
            End If
        End If

        ' When no tolerance form matched, the whole text must be numeric. Otherwise a plain
        ' Exception is thrown to signal that this is not a dimension.
        If found = False Then
            If IsNumeric(lText) Then
                testStep.NominalValue.Value = modHelperFunctions.ConvertToDouble(lText)
                testStep.NominalValue.Precision = Math.Min(modHelperFunctions.GetDecimalPlaces(testStep.NominalValue.Value.GetValueOrDefault(0)), 3)
                testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.None
            Else
                Throw New Exception
            End If
        Else
            ' Precisions are decimal places capped at 3. The deviation uses the larger of its two
            ' limits' places, so 10 +0.2/-0.15 gives value precision 0 and deviation precision 2.
            testStep.NominalValue.Precision = Math.Min(modHelperFunctions.GetDecimalPlaces(testStep.NominalValue.Value.GetValueOrDefault(0)), 3)
            If testStep.NominalValue.Deviation.DeviationType <> EnumDeviationType.None Then
                testStep.NominalValue.Deviation.Precision = Math.Min(modHelperFunctions.GetDecimalPlaces(CDbl(testStep.NominalValue.Deviation.LowerDeviation)), 3)
                testStep.NominalValue.Deviation.Precision = Math.Max(Math.Min(modHelperFunctions.GetDecimalPlaces(CDbl(testStep.NominalValue.Deviation.UpperDeviation)), 3), testStep.NominalValue.Deviation.Precision)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Free elements return an empty dimension step; others are filled from the Inventor drawing
    ''' dimension.
    ''' </summary>
    Private Function CreateDimensionTestStep(ByVal drawingElement As DrawingElement) As TestStepBase

        Dim testStep As New TestStepDimension

        If drawingElement.ElementType = EnumObjectType.Free Then
            Return testStep
        End If

        UpdateDimensionTestStep(drawingElement.InventorObject, testStep)
        Return testStep
    End Function

    ''' <summary>
    ''' Builds a dimension step from an Inventor drawing dimension. It sets text, class, value type,
    ''' nominal value, precision, deviation, unit and a tolerance suffix on the text, converting
    ''' angles to degrees and lengths to the dimension style's units.
    ''' </summary>
    Private Sub UpdateDimensionTestStep(ByVal drawingDimension As DrawingDimension, ByVal testStep As TestStepDimension)
        testStep.Text = drawingDimension.Text.Text

        If String.IsNullOrEmpty(testStep.Text) = False Then
            testStep.Text = testStep.Text.Trim
        End If

        ' A leading "n" in the dimension text stands for the diameter sign and is replaced by "Ø".
        If testStep.Text.StartsWith("n") Then
            testStep.Text = "Ø" & testStep.Text.Substring(1, testStep.Text.Length - 1)
        End If

        Dim lValue As Double
        Dim lReferenceValue As Double
        Dim lUnit As Unit

        ' Only angular general dimensions get the Angle class; every other type, including
        ' ordinate, counts as Length.
        Select Case drawingDimension.Type
            Case ObjectTypeEnum.kAngularGeneralDimensionObject
                testStep.DimensionClass = EnumDimensionClass.Angle 'angle
            Case Else
                testStep.DimensionClass = EnumDimensionClass.Length
        End Select

        Select Case drawingDimension.Type
            Case ObjectTypeEnum.kLinearGeneralDimensionObject
                Dim lLinearGeneralDimension As Inventor.LinearGeneralDimension = CType(drawingDimension, LinearGeneralDimension)

                testStep.NominalValue.ValueType = EnumDimensionType.Length

                Select Case lLinearGeneralDimension.DimensionType
                    Case DimensionTypeEnum.kDiameterDimensionType
                        testStep.NominalValue.ValueType = EnumDimensionType.Diameter
                        ' Linear dimensions of diameter type always get a "Ø" in front of the
                        ' text.
                        If testStep.Text.StartsWith("Ø") = False Then
                            testStep.Text = "Ø" & testStep.Text
                        End If
                    Case Else
                        Try
                            ' Other linear dimensions count as diameters when their raw text
                            ' starts with "n" or "Ø". A failure while reading the text is ignored
                            ' and leaves the type as Length.
                            If lLinearGeneralDimension.Text.Text.StartsWith("n") Or lLinearGeneralDimension.Text.Text.StartsWith("Ø") Then
                                testStep.NominalValue.ValueType = EnumDimensionType.Diameter
                            End If
                        Catch ex As Exception

                        End Try
                End Select
            Case ObjectTypeEnum.kDiameterGeneralDimensionObject
                testStep.NominalValue.ValueType = EnumDimensionType.Diameter
            Case ObjectTypeEnum.kAngularGeneralDimensionObject
                testStep.NominalValue.ValueType = EnumDimensionType.Angle
            Case ObjectTypeEnum.kRadiusGeneralDimensionObject
                testStep.NominalValue.ValueType = EnumDimensionType.Radius
            Case Else
                testStep.NominalValue.ValueType = EnumDimensionType.Length
        End Select

        ' An overridden model value takes precedence over the measured one.
        lValue = drawingDimension.ModelValue

        If drawingDimension.ModelValueOverridden Then
            lValue = drawingDimension.OverrideModelValue
        End If

        ' Rounding to 10 decimals removes floating-point noise before the later scaling and
        ' rounding.
        lValue = Math.Round(lValue, 10)

        lUnit = Unit.DefaultLengthUnit
        Dim lHasBaseValue As Boolean = False

        ' Angular values become degrees rounded to the dimension's precision. The code also tries
        ' to derive a reference length from the geometry the angle is measured between.
        If drawingDimension.Type = Inventor.ObjectTypeEnum.kAngularGeneralDimensionObject Then

            lValue = Math.Round(modHelperFunctions.ConvertRadToDeg(lValue), drawingDimension.Precision)

            Dim lAngularGeneralDimension As AngularGeneralDimension = CType(drawingDimension, AngularGeneralDimension)
            Dim lIntentOneLength As Double
            Dim lIntentTwoLength As Double
            Dim lParentDrawingView As DrawingView

            Try
                ' Double.MaxValue marks a length that could not be measured, so Math.Min below
                ' ignores it. Errors while reading an intent are swallowed and leave that marker
                ' in place.
                lIntentOneLength = Double.MaxValue
                If Not lAngularGeneralDimension.IntentOne.Geometry Is Nothing Then
                    If GetInventorObjectType(lAngularGeneralDimension.IntentOne.Geometry) = ObjectTypeEnum.kDrawingCurveObject Then
                        Dim lCurve As DrawingCurve = CType(lAngularGeneralDimension.IntentOne.Geometry, DrawingCurve)
                        lIntentOneLength = lCurve.StartPoint.DistanceTo(lCurve.EndPoint)
                        If lCurve.Parent Is Nothing = False Then
                            If GetInventorObjectType(lCurve.Parent) = ObjectTypeEnum.kDrawingViewObject _
                            OrElse GetInventorObjectType(lCurve.Parent) = ObjectTypeEnum.kSectionDrawingViewObject _
                            OrElse GetInventorObjectType(lCurve.Parent) = ObjectTypeEnum.kProjectedDrawingViewObject Then
                                lParentDrawingView = lCurve.Parent
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

            Try
                lIntentTwoLength = Double.MaxValue
                If Not lAngularGeneralDimension.IntentTwo.Geometry Is Nothing Then
                    If GetInventorObjectType(lAngularGeneralDimension.IntentTwo.Geometry) = ObjectTypeEnum.kDrawingCurveObject Then
                        Dim lCurve As DrawingCurve = CType(lAngularGeneralDimension.IntentTwo.Geometry, DrawingCurve)
                        lIntentTwoLength = lCurve.StartPoint.DistanceTo(lCurve.EndPoint)
                        ' The view is taken from the second curve only when the first curve gave
                        ' none.
                        If lParentDrawingView Is Nothing AndAlso lCurve.Parent Is Nothing = False Then
                            If GetInventorObjectType(lCurve.Parent) = ObjectTypeEnum.kDrawingViewObject _
                            OrElse GetInventorObjectType(lCurve.Parent) = ObjectTypeEnum.kSectionDrawingViewObject _
                            OrElse GetInventorObjectType(lCurve.Parent) = ObjectTypeEnum.kProjectedDrawingViewObject Then
                                lParentDrawingView = CType(lCurve.Parent, DrawingView)
                            End If
                        End If
                    End If
                End If

            Catch ex As Exception

            End Try

            ' A reference length needs a parent view and at least one measured curve. The shorter
            ' curve's straight start-to-end length is divided by the view scale, so a length of 5
            ' database units at scale 0.5 gives 10 before unit conversion.
            If lParentDrawingView Is Nothing = False AndAlso (lIntentOneLength < Double.MaxValue OrElse lIntentTwoLength < Double.MaxValue) Then

                lReferenceValue = Math.Min(lIntentOneLength, lIntentTwoLength) / lParentDrawingView.Scale

                ' Converts from database length units to the document's length units and rounds to
                ' the dimension's precision. The unit text is trimmed here before lookup.
                lReferenceValue = Math.Round(mInventorApplication.UnitsOfMeasure.ConvertUnits(lReferenceValue, UnitsTypeEnum.kDatabaseLengthUnits, CType(mInventorApplication.ActiveDocument, Inventor.Document).UnitsOfMeasure.LengthUnits), drawingDimension.Precision)

                Dim lUnitText As String = mInventorApplication.UnitsOfMeasure.GetLocaleCorrectedExpression("1", CType(mInventorApplication.ActiveDocument, Inventor.Document).UnitsOfMeasure.LengthUnits)
                lUnitText = lUnitText.Remove(0, lUnitText.LastIndexOf(" ")).Trim

                lUnit = Unit.GetByUnit(lUnitText)
                lHasBaseValue = True
            End If
        Else
            ' Non-angular values are multiplied by 10. The linear, radius, diameter and ordinate
            ' branches below divide by 10 again before converting from database units, so their
            ' final value is the model value in the style's units. Other types keep the scaled
            ' value.
            lValue = lValue * CDbl(10)
        End If

        testStep.NominalValue.Value = lValue

        ' The ExportUseTolerancePrecision setting decides whether the nominal value uses the
        ' tolerance precision or the dimension precision.
        If SettingsHandler.GetHandler.ExportUseTolerancePrecision Then
            testStep.NominalValue.Precision = drawingDimension.TolerancePrecision
        Else
            testStep.NominalValue.Precision = drawingDimension.Precision
        End If

        ' Any previous deviation is replaced, so nothing from an earlier fill survives.
        testStep.NominalValue.Deviation = New Common.TestStep.Deviation
        testStep.NominalValue.Deviation.Precision = drawingDimension.TolerancePrecision

        If lHasBaseValue Then
            testStep.NominalValue.Deviation.ReferenceValue = lReferenceValue
            testStep.NominalValue.Deviation.ReferenceUnit = lUnit
        End If

        ' Symmetric tolerances mirror Upper. Deviation and stacked limits copy Lower and Upper as
        ' given. Fit types become ISO codes, and Basic and any unlisted type mean no deviation.
        Select Case drawingDimension.Tolerance.ToleranceType
            Case ToleranceTypeEnum.kSymmetricTolerance
                testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.Value
                testStep.NominalValue.Deviation.LowerDeviation = -drawingDimension.Tolerance.Upper
                testStep.NominalValue.Deviation.UpperDeviation = drawingDimension.Tolerance.Upper
            Case ToleranceTypeEnum.kDeviationTolerance
                testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.Value
                testStep.NominalValue.Deviation.LowerDeviation = drawingDimension.Tolerance.Lower
                testStep.NominalValue.Deviation.UpperDeviation = drawingDimension.Tolerance.Upper
            Case ToleranceTypeEnum.kLimitsFitsStackedTolerance, ToleranceTypeEnum.kLimitsFitsLinearTolerance, ToleranceTypeEnum.kLimitsFitsShowTolerance, ToleranceTypeEnum.kLimitsFitsShowSizeTolerance
                Dim lToleranceString As String

                Dim lValueStandardHoleTolerance As Double
                Dim lValueStandardHoleToleranceUpper As Double

                Dim lValueStandardShaftTolerance As Double
                Dim lValueStandardShaftToleranceUpper As Double


                ' When only one fit string is set, it is used directly. Otherwise both standard
                ' limits are computed, divided by 10 and compared exactly with Lower and Upper.
                ' The shaft is checked last, so it wins when both match, and it is also kept when
                ' neither matches.
                If drawingDimension.Tolerance.ShaftTolerance = "" And drawingDimension.Tolerance.HoleTolerance <> "" Then
                    lToleranceString = drawingDimension.Tolerance.HoleTolerance
                ElseIf drawingDimension.Tolerance.ShaftTolerance <> "" And drawingDimension.Tolerance.HoleTolerance = "" Then
                    lToleranceString = drawingDimension.Tolerance.ShaftTolerance
                Else
                    lToleranceString = drawingDimension.Tolerance.HoleTolerance
                    ' GetTolerance receives the nominal value while it still carries the factor of
                    ' 10 applied above.
                    Dim lStandardTolerance As Talratra.Standards.ISOFitTolerance = Talratra.Standards.Calculator.GetTolerance(testStep.NominalValue.Value, lToleranceString)

                    If lStandardTolerance Is Nothing = False Then
                        lValueStandardHoleTolerance = lStandardTolerance.LowerTolerance / CDbl(10)
                        lValueStandardHoleToleranceUpper = lStandardTolerance.UpperTolerance / CDbl(10)
                    End If

                    lToleranceString = drawingDimension.Tolerance.ShaftTolerance
                    lStandardTolerance = Talratra.Standards.Calculator.GetTolerance(testStep.NominalValue.Value, lToleranceString)
                    If lStandardTolerance Is Nothing = False Then
                        lValueStandardShaftTolerance = lStandardTolerance.LowerTolerance / CDbl(10)
                        lValueStandardShaftToleranceUpper = lStandardTolerance.UpperTolerance / CDbl(10)
                    End If

                    If lValueStandardHoleTolerance = drawingDimension.Tolerance.Lower AndAlso lValueStandardHoleToleranceUpper = drawingDimension.Tolerance.Upper Then
                        lToleranceString = drawingDimension.Tolerance.HoleTolerance
                    End If

                    If lValueStandardShaftTolerance = drawingDimension.Tolerance.Lower AndAlso lValueStandardShaftToleranceUpper = drawingDimension.Tolerance.Upper Then
                        lToleranceString = drawingDimension.Tolerance.ShaftTolerance
                    End If
                End If

                testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.ISO
                testStep.NominalValue.Deviation.ISODeviation = lToleranceString
            Case ToleranceTypeEnum.kLimitsStackedTolerance
                testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.Value
                testStep.NominalValue.Deviation.LowerDeviation = drawingDimension.Tolerance.Lower
                testStep.NominalValue.Deviation.UpperDeviation = drawingDimension.Tolerance.Upper
            Case ToleranceTypeEnum.kBasicTolerance
                testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.None
            Case ToleranceTypeEnum.kMaxTolerance
                testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.MAX
            Case Else
                testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.None
        End Select

        ' Angular tolerance limits go through ConvertRadToDeg like the nominal angle and are
        ' rounded to the tolerance precision.
        If testStep.NominalValue.Deviation.DeviationType <> EnumDeviationType.None Then
            If drawingDimension.Type = Inventor.ObjectTypeEnum.kAngularGeneralDimensionObject Then
                testStep.NominalValue.Deviation.LowerDeviation = Math.Round(modHelperFunctions.ConvertRadToDeg(testStep.NominalValue.Deviation.LowerDeviation), drawingDimension.TolerancePrecision)
                testStep.NominalValue.Deviation.UpperDeviation = Math.Round(modHelperFunctions.ConvertRadToDeg(testStep.NominalValue.Deviation.UpperDeviation), drawingDimension.TolerancePrecision)
            End If
        End If

        Dim unitText As String = ""

        ' Linear, radius, diameter and ordinate dimensions convert their value deviation limits
        ' from database units to the style's linear units. The limits are not scaled by 10, unlike
        ' the nominal value.
        Select Case drawingDimension.Type
            Case ObjectTypeEnum.kLinearGeneralDimensionObject, ObjectTypeEnum.kRadiusGeneralDimensionObject, ObjectTypeEnum.kDiameterGeneralDimensionObject
                Dim lGeneralDimension As GeneralDimension = CType(drawingDimension, GeneralDimension)

                If testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.Value Then
                    mInventorApplication.UnitsOfMeasure.ConvertUnits(testStep.NominalValue.Deviation.LowerDeviation, UnitsTypeEnum.kDatabaseLengthUnits, lGeneralDimension.Style.LinearUnits)
                    testStep.NominalValue.Deviation.LowerDeviation = Math.Round(mInventorApplication.UnitsOfMeasure.ConvertUnits(testStep.NominalValue.Deviation.LowerDeviation, UnitsTypeEnum.kDatabaseLengthUnits, lGeneralDimension.Style.LinearUnits), drawingDimension.TolerancePrecision)
                    testStep.NominalValue.Deviation.UpperDeviation = Math.Round(mInventorApplication.UnitsOfMeasure.ConvertUnits(testStep.NominalValue.Deviation.UpperDeviation, UnitsTypeEnum.kDatabaseLengthUnits, lGeneralDimension.Style.LinearUnits), drawingDimension.TolerancePrecision)
                End If

                ' Undoes the factor of 10, converts to the style's units and rounds to the nominal
                ' precision.
                testStep.NominalValue.Value = Math.Round(mInventorApplication.UnitsOfMeasure.ConvertUnits(testStep.NominalValue.Value.GetValueOrDefault(0) / 10, UnitsTypeEnum.kDatabaseLengthUnits, lGeneralDimension.Style.LinearUnits), testStep.NominalValue.Precision)

                unitText = mInventorApplication.UnitsOfMeasure.GetLocaleCorrectedExpression("1", lGeneralDimension.Style.LinearUnits)
                unitText = unitText.Remove(0, unitText.LastIndexOf(" "))
            Case ObjectTypeEnum.kOrdinateDimensionObject
                Dim lOrdinateDimension As OrdinateDimension = CType(drawingDimension, OrdinateDimension)

                If testStep.NominalValue.Deviation.DeviationType = EnumDeviationType.Value Then
                    testStep.NominalValue.Deviation.LowerDeviation = Math.Round(mInventorApplication.UnitsOfMeasure.ConvertUnits(testStep.NominalValue.Deviation.LowerDeviation, UnitsTypeEnum.kDatabaseLengthUnits, lOrdinateDimension.Style.LinearUnits), drawingDimension.TolerancePrecision)
                    testStep.NominalValue.Deviation.UpperDeviation = Math.Round(mInventorApplication.UnitsOfMeasure.ConvertUnits(testStep.NominalValue.Deviation.UpperDeviation, UnitsTypeEnum.kDatabaseLengthUnits, lOrdinateDimension.Style.LinearUnits), drawingDimension.TolerancePrecision)
                End If

                testStep.NominalValue.Value = Math.Round(mInventorApplication.UnitsOfMeasure.ConvertUnits(testStep.NominalValue.Value.GetValueOrDefault(0) / 10, UnitsTypeEnum.kDatabaseLengthUnits, lOrdinateDimension.Style.LinearUnits), testStep.NominalValue.Precision)

                unitText = mInventorApplication.UnitsOfMeasure.GetLocaleCorrectedExpression("1", lOrdinateDimension.Style.LinearUnits)
                unitText = unitText.Remove(0, unitText.LastIndexOf(" "))
            ' Angular dimensions always get the degree unit, whatever their style says.
            Case ObjectTypeEnum.kAngularGeneralDimensionObject
                testStep.NominalValue.ValueType = EnumDimensionType.Angle
                unitText = "°"
        End Select

        If unitText <> "" Then
            testStep.NominalValue.Unit = Unit.GetByUnit(unitText)
        End If

        ' Appends the tolerance to the text using the N format with the tolerance precision. For
        ' example, upper 0.1 at precision 2 gives " ±0.10", and lower -0.1 with upper 0.2 gives "
        ' -0.10 / +0.20".
        Select Case drawingDimension.Tolerance.ToleranceType
            Case ToleranceTypeEnum.kSymmetricTolerance
                testStep.Text &= " ±" & CDbl(testStep.NominalValue.Deviation.UpperDeviation).ToString("N" & drawingDimension.TolerancePrecision.ToString())

            Case ToleranceTypeEnum.kDeviationTolerance, ToleranceTypeEnum.kLimitsStackedTolerance
                ' A positive limit gets an explicit "+"; a zero or negative one shows only its own
                ' sign after a space.
                If CDbl(testStep.NominalValue.Deviation.LowerDeviation) > 0 Then
                    testStep.Text &= " +"
                Else
                    testStep.Text &= " "
                End If
                testStep.Text &= CDbl(testStep.NominalValue.Deviation.LowerDeviation).ToString("N" & drawingDimension.TolerancePrecision.ToString())
                If CDbl(testStep.NominalValue.Deviation.UpperDeviation) > 0 Then
                    testStep.Text &= " / +"
                Else
                    testStep.Text &= " / "
                End If
                testStep.Text &= CDbl(testStep.NominalValue.Deviation.UpperDeviation).ToString("N" & drawingDimension.TolerancePrecision.ToString())

            ' Only the two show fit types add a fit code to the text, picked with the same hole or
            ' shaft rule as above.
            Case ToleranceTypeEnum.kLimitsFitsShowTolerance, ToleranceTypeEnum.kLimitsFitsShowSizeTolerance
                If drawingDimension.Tolerance.ShaftTolerance = "" And drawingDimension.Tolerance.HoleTolerance <> "" Then
                    testStep.Text &= drawingDimension.Tolerance.HoleTolerance
                ElseIf drawingDimension.Tolerance.ShaftTolerance <> "" And drawingDimension.Tolerance.HoleTolerance = "" Then
                    testStep.Text &= drawingDimension.Tolerance.ShaftTolerance
                Else
                    Dim lToleranceString As String
                    Dim lValueStandardHoleTolerance As Double
                    Dim lValueStandardHoleToleranceUpper As Double

                    Dim lValueStandardShaftTolerance As Double
                    Dim lValueStandardShaftToleranceUpper As Double

                    lToleranceString = drawingDimension.Tolerance.HoleTolerance
                    ' Here the nominal value has already been converted to the style's units,
                    ' unlike the lookup in the deviation block.
                    Dim lStandardTolerance As Talratra.Standards.ISOFitTolerance = Talratra.Standards.Calculator.GetTolerance(testStep.NominalValue.Value, lToleranceString)

                    If lStandardTolerance Is Nothing = False Then
                        lValueStandardHoleTolerance = lStandardTolerance.LowerTolerance / CDbl(10)
                        lValueStandardHoleToleranceUpper = lStandardTolerance.UpperTolerance / CDbl(10)
                    End If

                    lToleranceString = drawingDimension.Tolerance.ShaftTolerance
                    lStandardTolerance = Talratra.Standards.Calculator.GetTolerance(testStep.NominalValue.Value, lToleranceString)
                    If lStandardTolerance Is Nothing = False Then
                        lValueStandardShaftTolerance = lStandardTolerance.LowerTolerance / CDbl(10)
                        lValueStandardShaftToleranceUpper = lStandardTolerance.UpperTolerance / CDbl(10)
                    End If

                    If lValueStandardHoleTolerance = drawingDimension.Tolerance.Lower AndAlso lValueStandardHoleToleranceUpper = drawingDimension.Tolerance.Upper Then
                        lToleranceString = drawingDimension.Tolerance.HoleTolerance
                    End If

                    If lValueStandardShaftTolerance = drawingDimension.Tolerance.Lower AndAlso lValueStandardShaftToleranceUpper = drawingDimension.Tolerance.Upper Then
                        lToleranceString = drawingDimension.Tolerance.ShaftTolerance
                    End If

                    testStep.Text &= " " & lToleranceString
                End If
        End Select

        ' Every comma becomes a dot, so a decimal comma from the current culture's N format is
        ' shown as a point, for example " ±0,10" becomes " ±0.10".
        testStep.Text = testStep.Text.Replace(",", ".")

    End Sub

#End Region

End Class
